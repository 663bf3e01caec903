namespace JalviMex.BRANEVIOColVPEmision {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Name="DocumentoReferenciado", Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object")]
    public class DocumentoReferenciado : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoEstatusDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codigoInternoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string conceptoRecaudoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cufeDocReferenciadoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] descripcionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaFinValidezField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string fechaInicioValidezField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string montoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroIdentificacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoCUFEField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDocumentoCodigoField;
        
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
        public string codigoEstatusDocumento {
            get {
                return this.codigoEstatusDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoEstatusDocumentoField, value) != true)) {
                    this.codigoEstatusDocumentoField = value;
                    this.RaisePropertyChanged("codigoEstatusDocumento");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string codigoInterno {
            get {
                return this.codigoInternoField;
            }
            set {
                if ((object.ReferenceEquals(this.codigoInternoField, value) != true)) {
                    this.codigoInternoField = value;
                    this.RaisePropertyChanged("codigoInterno");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string conceptoRecaudo {
            get {
                return this.conceptoRecaudoField;
            }
            set {
                if ((object.ReferenceEquals(this.conceptoRecaudoField, value) != true)) {
                    this.conceptoRecaudoField = value;
                    this.RaisePropertyChanged("conceptoRecaudo");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string cufeDocReferenciado {
            get {
                return this.cufeDocReferenciadoField;
            }
            set {
                if ((object.ReferenceEquals(this.cufeDocReferenciadoField, value) != true)) {
                    this.cufeDocReferenciadoField = value;
                    this.RaisePropertyChanged("cufeDocReferenciado");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string[] descripcion {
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
        public string fecha {
            get {
                return this.fechaField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaField, value) != true)) {
                    this.fechaField = value;
                    this.RaisePropertyChanged("fecha");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaFinValidez {
            get {
                return this.fechaFinValidezField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaFinValidezField, value) != true)) {
                    this.fechaFinValidezField = value;
                    this.RaisePropertyChanged("fechaFinValidez");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string fechaInicioValidez {
            get {
                return this.fechaInicioValidezField;
            }
            set {
                if ((object.ReferenceEquals(this.fechaInicioValidezField, value) != true)) {
                    this.fechaInicioValidezField = value;
                    this.RaisePropertyChanged("fechaInicioValidez");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string numeroDocumento {
            get {
                return this.numeroDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroDocumentoField, value) != true)) {
                    this.numeroDocumentoField = value;
                    this.RaisePropertyChanged("numeroDocumento");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string numeroIdentificacion {
            get {
                return this.numeroIdentificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroIdentificacionField, value) != true)) {
                    this.numeroIdentificacionField = value;
                    this.RaisePropertyChanged("numeroIdentificacion");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoCUFE {
            get {
                return this.tipoCUFEField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoCUFEField, value) != true)) {
                    this.tipoCUFEField = value;
                    this.RaisePropertyChanged("tipoCUFE");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoDocumento {
            get {
                return this.tipoDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoDocumentoField, value) != true)) {
                    this.tipoDocumentoField = value;
                    this.RaisePropertyChanged("tipoDocumento");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoDocumentoCodigo {
            get {
                return this.tipoDocumentoCodigoField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoDocumentoCodigoField, value) != true)) {
                    this.tipoDocumentoCodigoField = value;
                    this.RaisePropertyChanged("tipoDocumentoCodigo");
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
