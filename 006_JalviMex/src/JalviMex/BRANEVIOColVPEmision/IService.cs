namespace JalviMex.BRANEVIOColVPEmision {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="BRANEVIOColVPEmision.IService")]
    public interface IService {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/Enviar", ReplyAction="http://tempuri.org/IService/EnviarResponse")]
        JalviMex.BRANEVIOColVPEmision.DocumentResponse Enviar(string tokenEmpresa, string tokenPassword, JalviMex.BRANEVIOColVPEmision.FacturaGeneral factura, string adjuntos);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/EstadoDocumento", ReplyAction="http://tempuri.org/IService/EstadoDocumentoResponse")]
        JalviMex.BRANEVIOColVPEmision.DocumentStatusResponse EstadoDocumento(string tokenEmpresa, string tokenPassword, string documento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/EnvioCorreo", ReplyAction="http://tempuri.org/IService/EnvioCorreoResponse")]
        JalviMex.BRANEVIOColVPEmision.SendEmailResponse EnvioCorreo(string tokenEmpresa, string tokenPassword, string documento, string correo, string adjuntos);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/DescargaPDF", ReplyAction="http://tempuri.org/IService/DescargaPDFResponse")]
        JalviMex.BRANEVIOColVPEmision.DownloadPDFResponse DescargaPDF(string tokenEmpresa, string tokenPassword, string documento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/DescargaXML", ReplyAction="http://tempuri.org/IService/DescargaXMLResponse")]
        JalviMex.BRANEVIOColVPEmision.DownloadXMLResponse DescargaXML(string tokenEmpresa, string tokenPassword, string documento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/FoliosRestantes", ReplyAction="http://tempuri.org/IService/FoliosRestantesResponse")]
        JalviMex.BRANEVIOColVPEmision.FoliosRemainingResponse FoliosRestantes(string tokenEmpresa, string tokenPassword);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/CargarCertificado", ReplyAction="http://tempuri.org/IService/CargarCertificadoResponse")]
        JalviMex.BRANEVIOColVPEmision.LoadCertificateResponse CargarCertificado(string tokenEmpresa, string tokenPassword, string certificado, string password);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/GenerarEvento", ReplyAction="http://tempuri.org/IService/GenerarEventoResponse")]
        JalviMex.BRANEVIOColVPEmision.EventoResponse GenerarEvento(string tokenEmpresa, string tokenPassword, JalviMex.BRANEVIOColVPEmision.DatosEvento datosEvento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/DescargarEventoXML", ReplyAction="http://tempuri.org/IService/DescargarEventoXMLResponse")]
        JalviMex.BRANEVIOColVPEmision.DescargarEventoResponse DescargarEventoXML(string tokenEmpresa, string tokenPassword, string documentoEvento, string documento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/GenerarContenedor", ReplyAction="http://tempuri.org/IService/GenerarContenedorResponse")]
        JalviMex.BRANEVIOColVPEmision.ContenedorResponse GenerarContenedor(string tokenEmpresa, string tokenPassword, string documento);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/EstadoLegalDocumentos", ReplyAction="http://tempuri.org/IService/EstadoLegalDocumentosResponse")]
        JalviMex.BRANEVIOColVPEmision.InvoiceStatusDianDtoResponse EstadoLegalDocumentos(string tokenEmpresa, string tokenPassword, string cufe, string supplierIdentification, string documentId);
    }
}
