namespace JalviMex.BRANEVIOColVPEmision {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="SectorSalud", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class SectorSalud : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {

        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.BeneficiarioSalud BeneficiarioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPersonalizacionField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.DatosPacienteSalud[] PacientesField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoEscenarioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private JalviMex.BRANEVIOColVPEmision.Extras[] extrasField;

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
        public JalviMex.BRANEVIOColVPEmision.BeneficiarioSalud Beneficiario {
            get {
                return this.BeneficiarioField;
            }
            set {
                if ((object.ReferenceEquals(this.BeneficiarioField, value) != true)) {
                    this.BeneficiarioField = value;
                    this.RaisePropertyChanged("Beneficiario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string IdPersonalizacion {
            get {
                return this.IdPersonalizacionField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPersonalizacionField, value) != true)) {
                    this.IdPersonalizacionField = value;
                    this.RaisePropertyChanged("IdPersonalizacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.DatosPacienteSalud[] Pacientes {
            get {
                return this.PacientesField;
            }
            set {
                if ((object.ReferenceEquals(this.PacientesField, value) != true)) {
                    this.PacientesField = value;
                    this.RaisePropertyChanged("Pacientes");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string TipoEscenario {
            get {
                return this.TipoEscenarioField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoEscenarioField, value) != true)) {
                    this.TipoEscenarioField = value;
                    this.RaisePropertyChanged("TipoEscenario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public JalviMex.BRANEVIOColVPEmision.Extras[] extras {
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
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
