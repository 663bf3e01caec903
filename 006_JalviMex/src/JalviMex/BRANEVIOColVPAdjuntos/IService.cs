namespace JalviMex.BRANEVIOColVPAdjuntos {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="BRANEVIOColVPAdjuntos.IService")]
    public interface IService {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/CargarAdjuntos", ReplyAction="http://tempuri.org/IService/CargarAdjuntosResponse")]
        JalviMex.BRANEVIOColVPAdjuntos.UploadAttachmentResponse CargarAdjuntos(string tokenEmpresa, string tokenPassword, JalviMex.BRANEVIOColVPAdjuntos.CargarAdjuntos adjunto);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IService/EliminarAdjuntos", ReplyAction="http://tempuri.org/IService/EliminarAdjuntosResponse")]
        JalviMex.BRANEVIOColVPAdjuntos.UploadAttachmentResponse EliminarAdjuntos(string tokenEmpresa, string tokenPassword, string numeroDocumento);
    }
}
