namespace JalviMex.BRANEVIOColVPEmision {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    #pragma warning disable 1591
    public class ServiceClient : System.ServiceModel.ClientBase<JalviMex.BRANEVIOColVPEmision.IService>, JalviMex.BRANEVIOColVPEmision.IService {
        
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
        
        public JalviMex.BRANEVIOColVPEmision.DocumentResponse Enviar(string tokenEmpresa, string tokenPassword, JalviMex.BRANEVIOColVPEmision.FacturaGeneral factura, string adjuntos) {
            return base.Channel.Enviar(tokenEmpresa, tokenPassword, factura, adjuntos);
        }
        
        public JalviMex.BRANEVIOColVPEmision.DocumentStatusResponse EstadoDocumento(string tokenEmpresa, string tokenPassword, string documento) {
            return base.Channel.EstadoDocumento(tokenEmpresa, tokenPassword, documento);
        }
        
        public JalviMex.BRANEVIOColVPEmision.SendEmailResponse EnvioCorreo(string tokenEmpresa, string tokenPassword, string documento, string correo, string adjuntos) {
            return base.Channel.EnvioCorreo(tokenEmpresa, tokenPassword, documento, correo, adjuntos);
        }
        
        public JalviMex.BRANEVIOColVPEmision.DownloadPDFResponse DescargaPDF(string tokenEmpresa, string tokenPassword, string documento) {
            return base.Channel.DescargaPDF(tokenEmpresa, tokenPassword, documento);
        }
        
        public JalviMex.BRANEVIOColVPEmision.DownloadXMLResponse DescargaXML(string tokenEmpresa, string tokenPassword, string documento) {
            return base.Channel.DescargaXML(tokenEmpresa, tokenPassword, documento);
        }
        
        public JalviMex.BRANEVIOColVPEmision.FoliosRemainingResponse FoliosRestantes(string tokenEmpresa, string tokenPassword) {
            return base.Channel.FoliosRestantes(tokenEmpresa, tokenPassword);
        }
        
        public JalviMex.BRANEVIOColVPEmision.LoadCertificateResponse CargarCertificado(string tokenEmpresa, string tokenPassword, string certificado, string password) {
            return base.Channel.CargarCertificado(tokenEmpresa, tokenPassword, certificado, password);
        }
        
        public JalviMex.BRANEVIOColVPEmision.EventoResponse GenerarEvento(string tokenEmpresa, string tokenPassword, JalviMex.BRANEVIOColVPEmision.DatosEvento datosEvento) {
            return base.Channel.GenerarEvento(tokenEmpresa, tokenPassword, datosEvento);
        }
        
        public JalviMex.BRANEVIOColVPEmision.DescargarEventoResponse DescargarEventoXML(string tokenEmpresa, string tokenPassword, string documentoEvento, string documento) {
            return base.Channel.DescargarEventoXML(tokenEmpresa, tokenPassword, documentoEvento, documento);
        }
        
        public JalviMex.BRANEVIOColVPEmision.ContenedorResponse GenerarContenedor(string tokenEmpresa, string tokenPassword, string documento) {
            return base.Channel.GenerarContenedor(tokenEmpresa, tokenPassword, documento);
        }
        
        public JalviMex.BRANEVIOColVPEmision.InvoiceStatusDianDtoResponse EstadoLegalDocumentos(string tokenEmpresa, string tokenPassword, string cufe, string supplierIdentification, string documentId) {
            return base.Channel.EstadoLegalDocumentos(tokenEmpresa, tokenPassword, cufe, supplierIdentification, documentId);
        }
    }
    #pragma warning restore 1591
}
