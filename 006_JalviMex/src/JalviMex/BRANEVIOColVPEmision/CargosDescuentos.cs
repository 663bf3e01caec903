namespace JalviMex.BRANEVIOColVPEmision {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="CargosDescuentos")]
    public class CargosDescuentos : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerialized()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descripcionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string indicadorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoBaseField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string porcentajeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string secuenciaField;
        
        public CargosDescuentos() {
        }
        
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
        public string codigo {
            get {
                return this.codigoField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoField, value) != true)) {
                    this.codigoField = value;
                    this.RaisePropertyChanged("codigo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string descripcion {
            get {
                return this.descripcionField;
            }
            set {
                if ((object.ReferenceEquals(this.descripcionField, value) != true)) {
                    this.descripcionField = value;
                    this.RaisePropertyChanged("descripcion");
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
        public string indicador {
            get {
                return this.indicadorField;
            }
            set {
                if ((object.ReferenceEquals(this.indicadorField, value) != true)) {
                    this.indicadorField = value;
                    this.RaisePropertyChanged("indicador");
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
        public string montoBase {
            get {
                return this.montoBaseField;
            }
            set {
                if ((object.ReferenceEquals(this.montoBaseField, value) != true)) {
                    this.montoBaseField = value;
                    this.RaisePropertyChanged("montoBase");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string porcentaje {
            get {
                return this.porcentajeField;
            }
            set {
                if ((object.ReferenceEquals(this.porcentajeField, value) != true)) {
                    this.porcentajeField = value;
                    this.RaisePropertyChanged("porcentaje");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string secuencia {
            get {
                return this.secuenciaField;
            }
            set {
                if ((object.ReferenceEquals(this.secuenciaField, value) != true)) {
                    this.secuenciaField = value;
                    this.RaisePropertyChanged("secuencia");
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
