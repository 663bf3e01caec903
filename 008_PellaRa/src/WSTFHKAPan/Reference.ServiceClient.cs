namespace PellaRa.WSTFHKAPan {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="http://schemas.datacontract.org/2004/07/Services.Response", Name="infoRuc")]
    public class infoRuc : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoRucField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string rucField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string dvField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string razonSocialField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string afiliadoFEField;

        [global::System.ComponentModel.BrowsableAttribute(false)]
		public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }

        [global::System.Diagnostics.DebuggerBrowsableAttribute(global::System.Diagnostics.DebuggerBrowsableState.Never)]
        private global::System.ComponentModel.PropertyChangedEventHandler PropertyChangedEvent;
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tipoRuc {
            get {
                return this.tipoRucField;
            }
            set {
                if ((object.ReferenceEquals(this.tipoRucField, value) != true)) {
                    this.tipoRucField = value;
                    this.RaisePropertyChanged("tipoRuc");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string ruc {
            get {
                return this.rucField;
            }
            set {
                if ((object.ReferenceEquals(this.rucField, value) != true)) {
                    this.rucField = value;
                    this.RaisePropertyChanged("ruc");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string dv {
            get {
                return this.dvField;
            }
            set {
                if ((object.ReferenceEquals(this.dvField, value) != true)) {
                    this.dvField = value;
                    this.RaisePropertyChanged("dv");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string razonSocial {
            get {
                return this.razonSocialField;
            }
            set {
                if ((object.ReferenceEquals(this.razonSocialField, value) != true)) {
                    this.razonSocialField = value;
                    this.RaisePropertyChanged("razonSocial");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string afiliadoFE {
            get {
                return this.afiliadoFEField;
            }
            set {
                if ((object.ReferenceEquals(this.afiliadoFEField, value) != true)) {
                    this.afiliadoFEField = value;
                    this.RaisePropertyChanged("afiliadoFE");
                }
            }
        }

        public event global::System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChangedEvent;
                global::System.ComponentModel.PropertyChangedEventHandler propertyChanged2;
                do {
                    propertyChanged2 = propertyChanged;
                    global::System.ComponentModel.PropertyChangedEventHandler value2 = (global::System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Combine(propertyChanged2, value);
                    propertyChanged = global::System.Threading.Interlocked.CompareExchange<global::System.ComponentModel.PropertyChangedEventHandler>(ref this.PropertyChangedEvent, value2, propertyChanged2);
                }
                while ((object)propertyChanged != (object)propertyChanged2);
            }
            remove {
                global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChangedEvent;
                global::System.ComponentModel.PropertyChangedEventHandler propertyChanged2;
                do {
                    propertyChanged2 = propertyChanged;
                    global::System.ComponentModel.PropertyChangedEventHandler value2 = (global::System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Remove(propertyChanged2, value);
                    propertyChanged = global::System.Threading.Interlocked.CompareExchange<global::System.ComponentModel.PropertyChangedEventHandler>(ref this.PropertyChangedEvent, value2, propertyChanged2);
                }
                while ((object)propertyChanged != (object)propertyChanged2);
            }
        }

        protected void RaisePropertyChanged(string propertyName) {
            global::System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChangedEvent;
            if ((propertyChanged != null)) {
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class ServiceClient : System.ServiceModel.ClientBase<IService>, IService {
        public ServiceClient() {
        }
        
        public ServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public ServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public PellaRa.WSTFHKAPan.EnviarResponse Enviar(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DocumentoElectronico documento) {
            return base.Channel.Enviar(tokenEmpresa, tokenPassword, documento);
        }
        
        public PellaRa.WSTFHKAPan.FoliosRestantesResponse FoliosRestantes(string tokenEmpresa, string tokenPassword) {
            return base.Channel.FoliosRestantes(tokenEmpresa, tokenPassword);
        }
        
        public PellaRa.WSTFHKAPan.DescargaXMLResponse DescargaXML(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento) {
            return base.Channel.DescargaXML(tokenEmpresa, tokenPassword, datosDocumento);
        }
        
        public PellaRa.WSTFHKAPan.DescargaPDFResponse DescargaPDF(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento) {
            return base.Channel.DescargaPDF(tokenEmpresa, tokenPassword, datosDocumento);
        }
        
        public PellaRa.WSTFHKAPan.EnvioCorreoResponse EnvioCorreo(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento, string correo) {
            return base.Channel.EnvioCorreo(tokenEmpresa, tokenPassword, datosDocumento, correo);
        }
        
        public PellaRa.WSTFHKAPan.RastreoCorreoResponse RastreoCorreo(string tokenEmpresa, string tokenPassword, string cufe) {
            return base.Channel.RastreoCorreo(tokenEmpresa, tokenPassword, cufe);
        }
        
        public PellaRa.WSTFHKAPan.EstadoDocumentoResponse EstadoDocumento(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento) {
            return base.Channel.EstadoDocumento(tokenEmpresa, tokenPassword, datosDocumento);
        }
        
        public PellaRa.WSTFHKAPan.AnulacionDocumentoResponse AnulacionDocumento(string tokenEmpresa, string tokenPassword, string motivoAnulacion, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento) {
            return base.Channel.AnulacionDocumento(tokenEmpresa, tokenPassword, motivoAnulacion, datosDocumento);
        }
        
        public PellaRa.WSTFHKAPan.ConsultarRucDVResponse ConsultarRucDV(PellaRa.WSTFHKAPan.consultarRucDVRequest consultarRucDVRequest) {
            return base.Channel.ConsultarRucDV(consultarRucDVRequest);
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="WSTFHKAPan.IService")]
    public interface IService {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/Enviar", ReplyAction="http://tempuri.org/IService/EnviarResponse")]
        PellaRa.WSTFHKAPan.EnviarResponse Enviar(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DocumentoElectronico documento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/FoliosRestantes", ReplyAction="http://tempuri.org/IService/FoliosRestantesResponse")]
        PellaRa.WSTFHKAPan.FoliosRestantesResponse FoliosRestantes(string tokenEmpresa, string tokenPassword);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/DescargaXML", ReplyAction="http://tempuri.org/IService/DescargaXMLResponse")]
        PellaRa.WSTFHKAPan.DescargaXMLResponse DescargaXML(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/DescargaPDF", ReplyAction="http://tempuri.org/IService/DescargaPDFResponse")]
        PellaRa.WSTFHKAPan.DescargaPDFResponse DescargaPDF(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/EnvioCorreo", ReplyAction="http://tempuri.org/IService/EnvioCorreoResponse")]
        PellaRa.WSTFHKAPan.EnvioCorreoResponse EnvioCorreo(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento, string correo);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/RastreoCorreo", ReplyAction="http://tempuri.org/IService/RastreoCorreoResponse")]
        PellaRa.WSTFHKAPan.RastreoCorreoResponse RastreoCorreo(string tokenEmpresa, string tokenPassword, string cufe);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/EstadoDocumento", ReplyAction="http://tempuri.org/IService/EstadoDocumentoResponse")]
        PellaRa.WSTFHKAPan.EstadoDocumentoResponse EstadoDocumento(string tokenEmpresa, string tokenPassword, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/AnulacionDocumento", ReplyAction="http://tempuri.org/IService/AnulacionDocumentoResponse")]
        PellaRa.WSTFHKAPan.AnulacionDocumentoResponse AnulacionDocumento(string tokenEmpresa, string tokenPassword, string motivoAnulacion, PellaRa.WSTFHKAPan.DatosDocumento datosDocumento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/ConsultarRucDV", ReplyAction="http://tempuri.org/IService/ConsultarRucDVResponse")]
        PellaRa.WSTFHKAPan.ConsultarRucDVResponse ConsultarRucDV(PellaRa.WSTFHKAPan.consultarRucDVRequest consultarRucDVRequest);
    }
}
