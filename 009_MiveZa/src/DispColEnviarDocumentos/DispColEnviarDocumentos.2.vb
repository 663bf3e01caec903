' Client-side contracts and a proxy for a single SOAP operation that sends a document header and
' receives a send result. The request and response classes wrap one body value each inside named
' wrapper elements. Calling `enviarDocumento` with a bare header builds the request, passes it
' through the interface implementation to the channel that `ClientBase` opens, and unwraps the
' returned value. Which endpoint the channel uses depends on the constructor chosen.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace DispColEnviarDocumentos
    ''' <summary>
    ''' `IsWrapped` puts the body inside an `enviarDocumento` element in this namespace, so the
    ''' wrapper name and namespace must match what the service expects.
    ''' </summary>
    <MessageContract(WrapperName:="enviarDocumento", WrapperNamespace:="http://wsenviardocumento.webservice.dispapeles.com/", IsWrapped:=True)>
    <DebuggerStepThrough(), GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    <EditorBrowsableAttribute(EditorBrowsableState.Advanced)>
    Public Class enviarDocumentoRequest
        ''' <summary>
        ''' This is the only body member (`Order` 0); the unqualified form writes its element
        ''' without the namespace.
        ''' </summary>
        <MessageBodyMember([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/", Order:=0)>
        <XmlElement(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public felCabezaDocumento As felCabezaDocumento

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Fills the header in one step; the parameterless constructor above leaves it Nothing
        ''' until assigned.
        ''' </summary>
        Public Sub New(ByVal felCabezaDocumento As felCabezaDocumento)
            MyBase.New()
            Me.felCabezaDocumento = felCabezaDocumento
        End Sub
    End Class

    <MessageContract(WrapperName:="enviarDocumentoResponse", WrapperNamespace:="http://wsenviardocumento.webservice.dispapeles.com/", IsWrapped:=True)>
    <DebuggerStepThrough(), GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    <EditorBrowsableAttribute(EditorBrowsableState.Advanced)>
    Public Class enviarDocumentoResponse
        ''' <summary>
        ''' The bracketed name lets the keyword `return` serve as both the field and the element
        ''' name.
        ''' </summary>
        <MessageBodyMember([Namespace]:="http://wsenviardocumento.webservice.dispapeles.com/", Order:=0)>
        <XmlElement(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
        Public [return] As felRespuestaEnvio

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal [return] As felRespuestaEnvio)
            MyBase.New()
            Me.[return] = [return]
        End Sub
    End Class

    <DebuggerStepThrough(), GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Public Class WsEnviarDocumentoClient
        Inherits ClientBase(Of MiveZa.DispColEnviarDocumentos.WsEnviarDocumento)
        Implements MiveZa.DispColEnviarDocumentos.WsEnviarDocumento

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The overloads below select an endpoint by configuration name, by configuration name with
        ''' an overriding address, or by an explicit binding and address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        <EditorBrowsableAttribute(EditorBrowsableState.Advanced)>
        Public Function DispColEnviarDocumentos_WsEnviarDocumento_enviarDocumento(ByVal request As MiveZa.DispColEnviarDocumentos.enviarDocumentoRequest) As MiveZa.DispColEnviarDocumentos.enviarDocumentoResponse Implements MiveZa.DispColEnviarDocumentos.WsEnviarDocumento.enviarDocumento
            Return MyBase.Channel.enviarDocumento(request)
        End Function

        Public Function enviarDocumento(ByVal felCabezaDocumento As MiveZa.DispColEnviarDocumentos.felCabezaDocumento) As MiveZa.DispColEnviarDocumentos.felRespuestaEnvio
            Dim inValue As MiveZa.DispColEnviarDocumentos.enviarDocumentoRequest = New MiveZa.DispColEnviarDocumentos.enviarDocumentoRequest()
            inValue.felCabezaDocumento = felCabezaDocumento
            ' The cast routes the call to the interface implementation above rather than back into
            ' this overload.
            Dim retVal As MiveZa.DispColEnviarDocumentos.enviarDocumentoResponse = CType(Me, WsEnviarDocumento).enviarDocumento(inValue)
            Return retVal.[return]
        End Function
    End Class
End Namespace
