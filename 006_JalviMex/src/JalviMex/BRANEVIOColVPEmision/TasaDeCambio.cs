namespace JalviMex.BRANEVIOColVPEmision {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="TasaDeCambio", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class TasaDeCambio : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {

        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string baseMonedaDestinoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string baseMonedaOrigenField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaDeTasaDeCambioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string indicadorDeTasaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string monedaDestinoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string monedaOrigenField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string operadorCalculoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tasaDeCambioField;
        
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
        public string baseMonedaDestino {
            get {
                return this.baseMonedaDestinoField;
            }
            set {
                if ((object.ReferenceEquals(this.baseMonedaDestinoField, value) != true)) {
                    this.baseMonedaDestinoField = value;
                    this.RaisePropertyChanged("baseMonedaDestino");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string baseMonedaOrigen {
            get {
                return this.baseMonedaOrigenField;
            }
            set {
                if ((object.ReferenceEquals(this.baseMonedaOrigenField, value) != true)) {
                    this.baseMonedaOrigenField = value;
                    this.RaisePropertyChanged("baseMonedaOrigen");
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
        public string fechaDeTasaDeCambio {
            get {
                return this.fechaDeTasaDeCambioField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaDeTasaDeCambioField, value) != true)) {
                    this.fechaDeTasaDeCambioField = value;
                    this.RaisePropertyChanged("fechaDeTasaDeCambio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string indicadorDeTasa {
            get {
                return this.indicadorDeTasaField;
            }
            set {
                if ((object.ReferenceEquals(this.indicadorDeTasaField, value) != true)) {
                    this.indicadorDeTasaField = value;
                    this.RaisePropertyChanged("indicadorDeTasa");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string monedaDestino {
            get {
                return this.monedaDestinoField;
            }
            set {
                if ((object.ReferenceEquals(this.monedaDestinoField, value) != true)) {
                    this.monedaDestinoField = value;
                    this.RaisePropertyChanged("monedaDestino");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string monedaOrigen {
            get {
                return this.monedaOrigenField;
            }
            set {
                if ((object.ReferenceEquals(this.monedaOrigenField, value) != true)) {
                    this.monedaOrigenField = value;
                    this.RaisePropertyChanged("monedaOrigen");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string operadorCalculo {
            get {
                return this.operadorCalculoField;
            }
            set {
                if ((object.ReferenceEquals(this.operadorCalculoField, value) != true)) {
                    this.operadorCalculoField = value;
                    this.RaisePropertyChanged("operadorCalculo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tasaDeCambio {
            get {
                return this.tasaDeCambioField;
            }
            set {
                if ((object.ReferenceEquals(this.tasaDeCambioField, value) != true)) {
                    this.tasaDeCambioField = value;
                    this.RaisePropertyChanged("tasaDeCambio");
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
