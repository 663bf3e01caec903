namespace PellaRa.WSTFHKAPan
{
    using System.Runtime.Serialization;
    using System;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace = "http://schemas.datacontract.org/2004/07/Services.ObjComprobante.v1_0", Name = "vehiculo")]
    public class vehiculo : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string modalidadOperacionVentaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string modalidadOperacionVentaNoDefField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string chasisField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoColorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string colorNombreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string potenciaMotorField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string capacidadMotorField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string pesoNetoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string pesoBrutoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoCombustibleField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoCombustibleNoDefField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroMotorField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string capacidadTraccionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string distanciaEjesField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string anoModeloField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string anoFabricacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoPinturaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoPinturaNodefField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoVehiculoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string usoVehiculoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string condicionVehiculoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string capacidadPasajerosField;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.ComponentModel.PropertyChangedEventHandler PropertyChangedField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string modalidadOperacionVenta
        {
            get
            {
                return this.modalidadOperacionVentaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.modalidadOperacionVentaField, value) != true))
                {
                    this.modalidadOperacionVentaField = value;
                    this.RaisePropertyChanged("modalidadOperacionVenta");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string modalidadOperacionVentaNoDef
        {
            get
            {
                return this.modalidadOperacionVentaNoDefField;
            }
            set
            {
                if ((object.ReferenceEquals(this.modalidadOperacionVentaNoDefField, value) != true))
                {
                    this.modalidadOperacionVentaNoDefField = value;
                    this.RaisePropertyChanged("modalidadOperacionVentaNoDef");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string chasis
        {
            get
            {
                return this.chasisField;
            }
            set
            {
                if ((object.ReferenceEquals(this.chasisField, value) != true))
                {
                    this.chasisField = value;
                    this.RaisePropertyChanged("chasis");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string codigoColor
        {
            get
            {
                return this.codigoColorField;
            }
            set
            {
                if ((object.ReferenceEquals(this.codigoColorField, value) != true))
                {
                    this.codigoColorField = value;
                    this.RaisePropertyChanged("codigoColor");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string colorNombre
        {
            get
            {
                return this.colorNombreField;
            }
            set
            {
                if ((object.ReferenceEquals(this.colorNombreField, value) != true))
                {
                    this.colorNombreField = value;
                    this.RaisePropertyChanged("colorNombre");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string potenciaMotor
        {
            get
            {
                return this.potenciaMotorField;
            }
            set
            {
                if ((object.ReferenceEquals(this.potenciaMotorField, value) != true))
                {
                    this.potenciaMotorField = value;
                    this.RaisePropertyChanged("potenciaMotor");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string capacidadMotor
        {
            get
            {
                return this.capacidadMotorField;
            }
            set
            {
                if ((object.ReferenceEquals(this.capacidadMotorField, value) != true))
                {
                    this.capacidadMotorField = value;
                    this.RaisePropertyChanged("capacidadMotor");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string pesoNeto
        {
            get
            {
                return this.pesoNetoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.pesoNetoField, value) != true))
                {
                    this.pesoNetoField = value;
                    this.RaisePropertyChanged("pesoNeto");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string pesoBruto
        {
            get
            {
                return this.pesoBrutoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.pesoBrutoField, value) != true))
                {
                    this.pesoBrutoField = value;
                    this.RaisePropertyChanged("pesoBruto");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string tipoCombustible
        {
            get
            {
                return this.tipoCombustibleField;
            }
            set
            {
                if ((object.ReferenceEquals(this.tipoCombustibleField, value) != true))
                {
                    this.tipoCombustibleField = value;
                    this.RaisePropertyChanged("tipoCombustible");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public string tipoCombustibleNoDef
        {
            get
            {
                return this.tipoCombustibleNoDefField;
            }
            set
            {
                if ((object.ReferenceEquals(this.tipoCombustibleNoDefField, value) != true))
                {
                    this.tipoCombustibleNoDefField = value;
                    this.RaisePropertyChanged("tipoCombustibleNoDef");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public string numeroMotor
        {
            get
            {
                return this.numeroMotorField;
            }
            set
            {
                if ((object.ReferenceEquals(this.numeroMotorField, value) != true))
                {
                    this.numeroMotorField = value;
                    this.RaisePropertyChanged("numeroMotor");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string capacidadTraccion
        {
            get
            {
                return this.capacidadTraccionField;
            }
            set
            {
                if ((object.ReferenceEquals(this.capacidadTraccionField, value) != true))
                {
                    this.capacidadTraccionField = value;
                    this.RaisePropertyChanged("capacidadTraccion");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public string distanciaEjes
        {
            get
            {
                return this.distanciaEjesField;
            }
            set
            {
                if ((object.ReferenceEquals(this.distanciaEjesField, value) != true))
                {
                    this.distanciaEjesField = value;
                    this.RaisePropertyChanged("distanciaEjes");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public string anoModelo
        {
            get
            {
                return this.anoModeloField;
            }
            set
            {
                if ((object.ReferenceEquals(this.anoModeloField, value) != true))
                {
                    this.anoModeloField = value;
                    this.RaisePropertyChanged("anoModelo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public string anoFabricacion
        {
            get
            {
                return this.anoFabricacionField;
            }
            set
            {
                if ((object.ReferenceEquals(this.anoFabricacionField, value) != true))
                {
                    this.anoFabricacionField = value;
                    this.RaisePropertyChanged("anoFabricacion");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=16)]
        public string tipoPintura
        {
            get
            {
                return this.tipoPinturaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.tipoPinturaField, value) != true))
                {
                    this.tipoPinturaField = value;
                    this.RaisePropertyChanged("tipoPintura");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=17)]
        public string tipoPinturaNodef
        {
            get
            {
                return this.tipoPinturaNodefField;
            }
            set
            {
                if ((object.ReferenceEquals(this.tipoPinturaNodefField, value) != true))
                {
                    this.tipoPinturaNodefField = value;
                    this.RaisePropertyChanged("tipoPinturaNodef");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=18)]
        public string tipoVehiculo
        {
            get
            {
                return this.tipoVehiculoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.tipoVehiculoField, value) != true))
                {
                    this.tipoVehiculoField = value;
                    this.RaisePropertyChanged("tipoVehiculo");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=19)]
        public string usoVehiculo
        {
            get
            {
                return this.usoVehiculoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.usoVehiculoField, value) != true))
                {
                    this.usoVehiculoField = value;
                    this.RaisePropertyChanged("usoVehiculo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=20)]
        public string condicionVehiculo
        {
            get
            {
                return this.condicionVehiculoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.condicionVehiculoField, value) != true))
                {
                    this.condicionVehiculoField = value;
                    this.RaisePropertyChanged("condicionVehiculo");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(Order=21)]
        public string capacidadPasajeros
        {
            get
            {
                return this.capacidadPasajerosField;
            }
            set
            {
                if ((object.ReferenceEquals(this.capacidadPasajerosField, value) != true))
                {
                    this.capacidadPasajerosField = value;
                    this.RaisePropertyChanged("capacidadPasajeros");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                System.ComponentModel.PropertyChangedEventHandler PropertyChangedHandler = this.PropertyChangedField;
                System.ComponentModel.PropertyChangedEventHandler PropertyChangedHandler2;
                do
                {
                    PropertyChangedHandler2 = PropertyChangedHandler;
                    PropertyChangedHandler = System.Threading.Interlocked.CompareExchange<System.ComponentModel.PropertyChangedEventHandler>(ref this.PropertyChangedField, ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(PropertyChangedHandler2, value))), PropertyChangedHandler2);
                }
                while ((PropertyChangedHandler != PropertyChangedHandler2));
            }
            remove
            {
                System.ComponentModel.PropertyChangedEventHandler PropertyChangedHandler = this.PropertyChangedField;
                System.ComponentModel.PropertyChangedEventHandler PropertyChangedHandler2;
                do
                {
                    PropertyChangedHandler2 = PropertyChangedHandler;
                    PropertyChangedHandler = System.Threading.Interlocked.CompareExchange<System.ComponentModel.PropertyChangedEventHandler>(ref this.PropertyChangedField, ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(PropertyChangedHandler2, value))), PropertyChangedHandler2);
                }
                while ((PropertyChangedHandler != PropertyChangedHandler2));
            }
        }
        
        protected void RaisePropertyChanged(string propertyName)
        {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChangedField;
            if ((propertyChanged != null))
            {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
