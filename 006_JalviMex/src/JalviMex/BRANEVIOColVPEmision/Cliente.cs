namespace JalviMex.BRANEVIOColVPEmision {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Models.Object", Name="Cliente")]
    [System.SerializableAttribute()]
    public class Cliente : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string actividadEconomicaCIIUField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string apellidoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Destinatario[] destinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Tributos[] detallesTributariosField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Direccion direccionClienteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Direccion direccionFiscalField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string emailField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Extensible[] extrasField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InformacionLegal informacionLegalClienteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nombreComercialField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nombreContactoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string nombreRazonSocialField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string notaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string notificarField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroIdentificacionDVField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Obligaciones[] responsabilidadesRutField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string segundoNombreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefaxField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string telefonoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoIdentificacionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoPersonaField;
        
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
        public string actividadEconomicaCIIU {
            get {
                return this.actividadEconomicaCIIUField;
            }
            set {
                if ((object.ReferenceEquals(this.actividadEconomicaCIIUField, value) != true)) {
                    this.actividadEconomicaCIIUField = value;
                    this.RaisePropertyChanged("actividadEconomicaCIIU");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string apellido {
            get {
                return this.apellidoField;
            }
            set {
                if ((object.ReferenceEquals(this.apellidoField, value) != true)) {
                    this.apellidoField = value;
                    this.RaisePropertyChanged("apellido");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Destinatario[] destinatario {
            get {
                return this.destinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.destinatarioField, value) != true)) {
                    this.destinatarioField = value;
                    this.RaisePropertyChanged("destinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Tributos[] detallesTributarios {
            get {
                return this.detallesTributariosField;
            }
            set {
                if ((object.ReferenceEquals(this.detallesTributariosField, value) != true)) {
                    this.detallesTributariosField = value;
                    this.RaisePropertyChanged("detallesTributarios");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Direccion direccionCliente {
            get {
                return this.direccionClienteField;
            }
            set {
                if ((object.ReferenceEquals(this.direccionClienteField, value) != true)) {
                    this.direccionClienteField = value;
                    this.RaisePropertyChanged("direccionCliente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Direccion direccionFiscal {
            get {
                return this.direccionFiscalField;
            }
            set {
                if ((object.ReferenceEquals(this.direccionFiscalField, value) != true)) {
                    this.direccionFiscalField = value;
                    this.RaisePropertyChanged("direccionFiscal");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string email {
            get {
                return this.emailField;
            }
            set {
                if ((object.ReferenceEquals(this.emailField, value) != true)) {
                    this.emailField = value;
                    this.RaisePropertyChanged("email");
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
        public InformacionLegal informacionLegalCliente {
            get {
                return this.informacionLegalClienteField;
            }
            set {
                if ((object.ReferenceEquals(this.informacionLegalClienteField, value) != true)) {
                    this.informacionLegalClienteField = value;
                    this.RaisePropertyChanged("informacionLegalCliente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nombreComercial {
            get {
                return this.nombreComercialField;
            }
            set {
                if ((object.ReferenceEquals(this.nombreComercialField, value) != true)) {
                    this.nombreComercialField = value;
                    this.RaisePropertyChanged("nombreComercial");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nombreContacto {
            get {
                return this.nombreContactoField;
            }
            set {
                if ((object.ReferenceEquals(this.nombreContactoField, value) != true)) {
                    this.nombreContactoField = value;
                    this.RaisePropertyChanged("nombreContacto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nombreRazonSocial {
            get {
                return this.nombreRazonSocialField;
            }
            set {
                if ((object.ReferenceEquals(this.nombreRazonSocialField, value) != true)) {
                    this.nombreRazonSocialField = value;
                    this.RaisePropertyChanged("nombreRazonSocial");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string nota {
            get {
                return this.notaField;
            }
            set {
                if ((object.ReferenceEquals(this.notaField, value) != true)) {
                    this.notaField = value;
                    this.RaisePropertyChanged("nota");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string notificar {
            get {
                return this.notificarField;
            }
            set {
                if ((object.ReferenceEquals(this.notificarField, value) != true)) {
                    this.notificarField = value;
                    this.RaisePropertyChanged("notificar");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string numeroIdentificacionDV {
            get {
                return this.numeroIdentificacionDVField;
            }
            set {
                if ((object.ReferenceEquals(this.numeroIdentificacionDVField, value) != true)) {
                    this.numeroIdentificacionDVField = value;
                    this.RaisePropertyChanged("numeroIdentificacionDV");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Obligaciones[] responsabilidadesRut {
            get {
                return this.responsabilidadesRutField;
            }
            set {
                if ((object.ReferenceEquals(this.responsabilidadesRutField, value) != true)) {
                    this.responsabilidadesRutField = value;
                    this.RaisePropertyChanged("responsabilidadesRut");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string segundoNombre {
            get {
                return this.segundoNombreField;
            }
            set {
                if ((object.ReferenceEquals(this.segundoNombreField, value) != true)) {
                    this.segundoNombreField = value;
                    this.RaisePropertyChanged("segundoNombre");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string telefax {
            get {
                return this.telefaxField;
            }
            set {
                if ((object.ReferenceEquals(this.telefaxField, value) != true)) {
                    this.telefaxField = value;
                    this.RaisePropertyChanged("telefax");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string telefono {
            get {
                return this.telefonoField;
            }
            set {
                if ((object.ReferenceEquals(this.telefonoField, value) != true)) {
                    this.telefonoField = value;
                    this.RaisePropertyChanged("telefono");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoIdentificacion {
            get {
                return this.tipoIdentificacionField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoIdentificacionField, value) != true)) {
                    this.tipoIdentificacionField = value;
                    this.RaisePropertyChanged("tipoIdentificacion");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoPersona {
            get {
                return this.tipoPersonaField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoPersonaField, value) != true)) {
                    this.tipoPersonaField = value;
                    this.RaisePropertyChanged("tipoPersona");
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
