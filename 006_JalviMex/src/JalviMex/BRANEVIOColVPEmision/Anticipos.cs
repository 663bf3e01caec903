namespace JalviMex.BRANEVIOColVPEmision {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="Anticipos")]
    public class Anticipos : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerialized()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaDeRecibidoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechadePagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string horaDePagoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string idField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string instruccionesField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoPagadoField;
        
        public Anticipos() {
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
        public string fechaDeRecibido {
            get {
                return this.fechaDeRecibidoField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaDeRecibidoField, value) != true)) {
                    this.fechaDeRecibidoField = value;
                    this.RaisePropertyChanged("fechaDeRecibido");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string fechadePago {
            get {
                return this.fechadePagoField;
            }
            set {
                if ((object.ReferenceEquals(this.fechadePagoField, value) != true)) {
                    this.fechadePagoField = value;
                    this.RaisePropertyChanged("fechadePago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string horaDePago {
            get {
                return this.horaDePagoField;
            }
            set {
                if ((object.ReferenceEquals(this.horaDePagoField, value) != true)) {
                    this.horaDePagoField = value;
                    this.RaisePropertyChanged("horaDePago");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string id {
            get {
                return this.idField;
            }
            set {
                if ((object.ReferenceEquals(this.idField, value) != true)) {
                    this.idField = value;
                    this.RaisePropertyChanged("id");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string instrucciones {
            get {
                return this.instruccionesField;
            }
            set {
                if ((object.ReferenceEquals(this.instruccionesField, value) != true)) {
                    this.instruccionesField = value;
                    this.RaisePropertyChanged("instrucciones");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string montoPagado {
            get {
                return this.montoPagadoField;
            }
            set {
                if ((object.ReferenceEquals(this.montoPagadoField, value) != true)) {
                    this.montoPagadoField = value;
                    this.RaisePropertyChanged("montoPagado");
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
