' Declares the WCF client contract for a single SOAP operation that sends a document, taking one
' request object and returning one response object under an explicit service namespace.
Imports System
Imports System.ServiceModel


Namespace DispColEnviarDocumentos
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://wsenviardocumento.webservice.dispapeles.com/", ConfigurationName:="DispColEnviarDocumentos.WsEnviarDocumento")>  _
    Public Interface WsEnviarDocumento
        
        ''' <summary>
        ''' The Action and ReplyAction strings are split with &amp; only to fit the line, and the
        ''' halves are joined at compile time. MessageParameter names the return element "return" on
        ''' the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wsenviardocumento.webservice.dispapeles.com/WsEnviarDocumento/enviarDocu"& _ 
            "mentoRequest", ReplyAction:="http://wsenviardocumento.webservice.dispapeles.com/WsEnviarDocumento/enviarDocu"& _ 
            "mentoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function enviarDocumento(ByVal request As enviarDocumentoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> enviarDocumentoResponse
        
    End Interface
    
End Namespace
