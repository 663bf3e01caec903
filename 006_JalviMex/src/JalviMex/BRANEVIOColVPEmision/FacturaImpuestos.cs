namespace JalviMex.BRANEVIOColVPEmision {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Name="FacturaImpuestos", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class FacturaImpuestos : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string baseImponibleTOTALImpField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoTOTALImpField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string controlInternoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string porcentajeTOTALImpField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string unidadMedidaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string unidadMedidaTributoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string valorTOTALImpField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string valorTributoUnidadField;
        
        [global::System.ComponentModel.Browsable(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string baseImponibleTOTALImp {
            get {
                return this.baseImponibleTOTALImpField;
            }
            set {
                if ((object.ReferenceEquals(this.baseImponibleTOTALImpField, value) != true)) {
                    this.baseImponibleTOTALImpField = value;
                    this.RaisePropertyChanged("baseImponibleTOTALImp");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string codigoTOTALImp {
            get {
                return this.codigoTOTALImpField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoTOTALImpField, value) != true)) {
                    this.codigoTOTALImpField = value;
                    this.RaisePropertyChanged("codigoTOTALImp");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string controlInterno {
            get {
                return this.controlInternoField;
            }
            set {
                if ((object.ReferenceEquals(this.controlInternoField, value) != true)) {
                    this.controlInternoField = value;
                    this.RaisePropertyChanged("controlInterno");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string porcentajeTOTALImp {
            get {
                return this.porcentajeTOTALImpField;
            }
            set {
                if ((object.ReferenceEquals(this.porcentajeTOTALImpField, value) != true)) {
                    this.porcentajeTOTALImpField = value;
                    this.RaisePropertyChanged("porcentajeTOTALImp");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string unidadMedida {
            get {
                return this.unidadMedidaField;
            }
            set {
                if ((object.ReferenceEquals(this.unidadMedidaField, value) != true)) {
                    this.unidadMedidaField = value;
                    this.RaisePropertyChanged("unidadMedida");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string unidadMedidaTributo {
            get {
                return this.unidadMedidaTributoField;
            }
            set {
                if ((object.ReferenceEquals(this.unidadMedidaTributoField, value) != true)) {
                    this.unidadMedidaTributoField = value;
                    this.RaisePropertyChanged("unidadMedidaTributo");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string valorTOTALImp {
            get {
                return this.valorTOTALImpField;
            }
            set {
                if ((object.ReferenceEquals(this.valorTOTALImpField, value) != true)) {
                    this.valorTOTALImpField = value;
                    this.RaisePropertyChanged("valorTOTALImp");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string valorTributoUnidad {
            get {
                return this.valorTributoUnidadField;
            }
            set {
                if ((object.ReferenceEquals(this.valorTributoUnidadField, value) != true)) {
                    this.valorTributoUnidadField = value;
                    this.RaisePropertyChanged("valorTributoUnidad");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged;
            propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
