' Declares the client-side WCF contract for a SOAP service; a channel or generated client built on
' it turns each call into a SOAP message. Each operation appears twice, as a blocking form and a
' Task-returning Async form. The two share one Action URI, which lets WCF treat them as a single
' operation, so callers can choose either style. The ServiceContract sets no Namespace, so the
' default tempuri.org namespace applies, matching the Action URIs. Most operations exchange one or
' two strings. Only CargarPagosProveedores and ActualizarPagosProveedores take integers, and the
' former also takes dates and returns a DataSet.
Imports System
Imports System.Data
Imports System.ServiceModel

Namespace CRIntegraFactura
    
    ''' <summary>
    ''' ConfigurationName is the key that an endpoint's contract attribute in the application
    ''' configuration must match. Renaming the interface leaves that key unchanged, but editing this
    ''' string would break endpoint lookup until the configuration is changed to match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="CRIntegraFactura.wsComprobantesElectronicosSoap")>  _
    Public Interface wsComprobantesElectronicosSoap
        
        ''' <summary>
        ''' ReplyAction "*" accepts a reply with any action header. XmlSerializerFormat switches
        ''' serialization from DataContractSerializer to XmlSerializer, and SupportFaults makes
        ''' faults use the same serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Autenticar", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function Autenticar(ByVal usuarioAcceso As String, ByVal claveAcceso As String) As String
        
        ''' <summary>
        ''' This shares the Action of Autenticar above, and WCF pairs the two by that URI and by the
        ''' Async suffix, so the Action strings must stay identical if either is edited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Autenticar", ReplyAction:="*")>  _
        Function AutenticarAsync(ByVal usuarioAcceso As String, ByVal claveAcceso As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EnviarComprobante", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function EnviarComprobante(ByVal comprobanteElectronico As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EnviarComprobante", ReplyAction:="*")>  _
        Function EnviarComprobanteAsync(ByVal comprobanteElectronico As String) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' Each Add operation takes one string payload whose format is set by the service, not by
        ''' this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddBanco", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function AddBanco(ByVal dataBanco As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddBanco", ReplyAction:="*")>  _
        Function AddBancoAsync(ByVal dataBanco As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddEjecutivo", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function AddEjecutivo(ByVal dataEjecutivo As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddEjecutivo", ReplyAction:="*")>  _
        Function AddEjecutivoAsync(ByVal dataEjecutivo As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddFondo", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function AddFondo(ByVal dataFondo As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddFondo", ReplyAction:="*")>  _
        Function AddFondoAsync(ByVal dataFondo As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddInmueble", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function AddInmueble(ByVal dataInmueble As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddInmueble", ReplyAction:="*")>  _
        Function AddInmuebleAsync(ByVal dataInmueble As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddProveedor", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function AddProveedor(ByVal dataProveedor As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AddProveedor", ReplyAction:="*")>  _
        Function AddProveedorAsync(ByVal dataProveedor As String) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' The XmlSerializer sends the Date parameters as xsd:dateTime. The returned DataSet
        ''' travels as XML through its own IXmlSerializable support, carrying both its schema and
        ''' its rows.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CargarPagosProveedores", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CargarPagosProveedores(ByVal pCodigoCompania As Integer, ByVal pFechaInicio As Date, ByVal pFechaFinal As Date, ByVal pEstado As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CargarPagosProveedores", ReplyAction:="*")>  _
        Function CargarPagosProveedoresAsync(ByVal pCodigoCompania As Integer, ByVal pFechaInicio As Date, ByVal pFechaFinal As Date, ByVal pEstado As String) As System.Threading.Tasks.Task(Of System.Data.DataSet)
        
        ''' <summary>
        ''' The operation returns a plain string, so any success or error signal is whatever text
        ''' the service sends; nothing in the contract gives it a type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ActualizarPagosProveedores", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ActualizarPagosProveedores(ByVal pCodigoCompania As Integer, ByVal pCodigoGasto As Integer, ByVal pCodigoProveedor As Integer) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ActualizarPagosProveedores", ReplyAction:="*")>  _
        Function ActualizarPagosProveedoresAsync(ByVal pCodigoCompania As Integer, ByVal pCodigoGasto As Integer, ByVal pCodigoProveedor As Integer) As System.Threading.Tasks.Task(Of String)
        
    End Interface
    
End Namespace
