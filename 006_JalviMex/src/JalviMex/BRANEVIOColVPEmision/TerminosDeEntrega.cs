namespace JalviMex.BRANEVIOColVPEmision {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="TerminosDeEntrega", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class TerminosDeEntrega : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.CargosDescuentos[] cargosDescuentosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoCondicionEntregaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string costoTransporteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Direccion direccionEntregaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string identificacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string responsableEntregaField;
        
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
        public JalviMex.BRANEVIOColVPEmision.CargosDescuentos[] cargosDescuentos {
            get {
                return this.cargosDescuentosField;
            }
            set {
                if ((object.ReferenceEquals(this.cargosDescuentosField, value) != true)) {
                    this.cargosDescuentosField = value;
                    this.RaisePropertyChanged("cargosDescuentos");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string codigoCondicionEntrega {
            get {
                return this.codigoCondicionEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoCondicionEntregaField, value) != true)) {
                    this.codigoCondicionEntregaField = value;
                    this.RaisePropertyChanged("codigoCondicionEntrega");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string costoTransporte {
            get {
                return this.costoTransporteField;
            }
            set {
                if ((object.ReferenceEquals(this.costoTransporteField, value) != true)) {
                    this.costoTransporteField = value;
                    this.RaisePropertyChanged("costoTransporte");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Direccion direccionEntrega {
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
        public JalviMex.BRANEVIOColVPEmision.Extensible[] extras {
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
        public string identificacion {
            get {
                return this.identificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.identificacionField, value) != true)) {
                    this.identificacionField = value;
                    this.RaisePropertyChanged("identificacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string monto {
            get {
                return this.montoField;
            }
            set {
                if ((object.ReferenceEquals(this.montoField, value) != true)) {
                    this.montoField = value;
                    this.RaisePropertyChanged("monto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string responsableEntrega {
            get {
                return this.responsableEntregaField;
            }
            set {
                if ((object.ReferenceEquals(this.responsableEntregaField, value) != true)) {
                    this.responsableEntregaField = value;
                    this.RaisePropertyChanged("responsableEntrega");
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
