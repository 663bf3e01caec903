namespace JalviMex.BRANEVIOColVPEmision {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Name="ImpuestosTotales", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class ImpuestosTotales : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoTOTALImpField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoTotalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string redondeoAplicadoField;
        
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
        public string montoTotal {
            get {
                return this.montoTotalField;
            }
            set {
                if ((object.ReferenceEquals(this.montoTotalField, value) != true)) {
                    this.montoTotalField = value;
                    this.RaisePropertyChanged("montoTotal");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string redondeoAplicado {
            get {
                return this.redondeoAplicadoField;
            }
            set {
                if ((object.ReferenceEquals(this.redondeoAplicadoField, value) != true)) {
                    this.redondeoAplicadoField = value;
                    this.RaisePropertyChanged("redondeoAplicado");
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
