namespace JalviMex.BRANEVIOColVPEmision {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="Entrega")]
    [System.SerializableAttribute()]
    public class Entrega : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private DatosDelTransportista datosTransportistasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Direccion direccionDespachoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Direccion direccionEntregaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaEfectivaSalidaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaEstimadaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaRealField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaSolicitadaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string identificacionTransporteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string matriculaTransporteField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public DatosDelTransportista datosTransportistas {
            get {
                return this.datosTransportistasField;
            }
            set {
                if ((object.ReferenceEquals(this.datosTransportistasField, value) != true)) {
                    this.datosTransportistasField = value;
                    this.RaisePropertyChanged("datosTransportistas");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Direccion direccionDespacho {
            get {
                return this.direccionDespachoField;
            }
            set {
                if ((object.ReferenceEquals(this.direccionDespachoField, value) != true)) {
                    this.direccionDespachoField = value;
                    this.RaisePropertyChanged("direccionDespacho");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Direccion direccionEntrega {
            get {
                return this.direccionEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.direccionEntregaField, value) != true)) {
                    this.direccionEntregaField = value;
                    this.RaisePropertyChanged("direccionEntrega");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Extensible[] extras {
            get {
                return this.extrasField;
            }
            set {
                if ((object.ReferenceEquals(this.extrasField, value) != true)) {
                    this.extrasField = value;
                    this.RaisePropertyChanged("extras");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaEfectivaSalida {
            get {
                return this.fechaEfectivaSalidaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaEfectivaSalidaField, value) != true)) {
                    this.fechaEfectivaSalidaField = value;
                    this.RaisePropertyChanged("fechaEfectivaSalida");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaEstimada {
            get {
                return this.fechaEstimadaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaEstimadaField, value) != true)) {
                    this.fechaEstimadaField = value;
                    this.RaisePropertyChanged("fechaEstimada");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaReal {
            get {
                return this.fechaRealField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaRealField, value) != true)) {
                    this.fechaRealField = value;
                    this.RaisePropertyChanged("fechaReal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaSolicitada {
            get {
                return this.fechaSolicitadaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaSolicitadaField, value) != true)) {
                    this.fechaSolicitadaField = value;
                    this.RaisePropertyChanged("fechaSolicitada");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string identificacionTransporte {
            get {
                return this.identificacionTransporteField;
            }
            set {
                if ((object.ReferenceEquals(this.identificacionTransporteField, value) != true)) {
                    this.identificacionTransporteField = value;
                    this.RaisePropertyChanged("identificacionTransporte");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string matriculaTransporte {
            get {
                return this.matriculaTransporteField;
            }
            set {
                if ((object.ReferenceEquals(this.matriculaTransporteField, value) != true)) {
                    this.matriculaTransporteField = value;
                    this.RaisePropertyChanged("matriculaTransporte");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
