namespace JalviMex.BRANEVIOColVPAdjuntos {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    #pragma warning disable 1591
    public class ServiceClient : System.ServiceModel.ClientBase<JalviMex.BRANEVIOColVPAdjuntos.IService>, JalviMex.BRANEVIOColVPAdjuntos.IService {
        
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
        
        public JalviMex.BRANEVIOColVPAdjuntos.UploadAttachmentResponse CargarAdjuntos(string tokenEmpresa, string tokenPassword, JalviMex.BRANEVIOColVPAdjuntos.CargarAdjuntos adjunto) {
            return base.Channel.CargarAdjuntos(tokenEmpresa, tokenPassword, adjunto);
        }
        
        public JalviMex.BRANEVIOColVPAdjuntos.UploadAttachmentResponse EliminarAdjuntos(string tokenEmpresa, string tokenPassword, string numeroDocumento) {
            return base.Channel.EliminarAdjuntos(tokenEmpresa, tokenPassword, numeroDocumento);
        }
    }
    #pragma warning restore 1591
}
