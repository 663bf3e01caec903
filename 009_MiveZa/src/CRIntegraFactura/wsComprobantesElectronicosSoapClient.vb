' Wraps a SOAP web service for electronic receipts behind a typed WCF client. Each public method
' forwards its arguments unchanged to the channel that ClientBase builds from the chosen endpoint,
' and returns the service's reply as it arrives. Calls come in pairs: one blocks until the reply
' comes, and its Async twin returns a Task for the same operation. The constructor picks the
' binding and address, and no method adds checks, retries or conversions of its own.
Imports System
Imports System.CodeDom.Compiler
Imports System.Data
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports System.Xml.Serialization

Namespace CRIntegraFactura
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, so stepping into a call
    ''' lands past the proxy. No state is kept here beyond what ClientBase holds for the open
    ''' channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class wsComprobantesElectronicosSoapClient
        Inherits System.ServiceModel.ClientBase(Of Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap)
        Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap
        
        ''' <summary>
        ''' Uses the client endpoint in the configuration file for this contract; ClientBase throws
        ''' if it finds none, or more than one, that could apply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The name must match the name of a client endpoint in the configuration file, which
        ''' supplies both the binding and the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviors from the named configuration endpoint, but sends calls
        ''' to this address instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client without reading any configuration, so the caller must supply a binding
        ''' that matches what the service expects.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The credentials travel as plain string parameters of the SOAP call, and the string the
        ''' service returns is handed back untouched.
        ''' </summary>
        Public Function Autenticar(ByVal usuarioAcceso As String, ByVal claveAcceso As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.Autenticar
            Return MyBase.Channel.Autenticar(usuarioAcceso, claveAcceso)
        End Function
        
        ''' <summary>
        ''' Errors from the service or the transport come out of the returned Task when it is
        ''' awaited, not from this call.
        ''' </summary>
        Public Function AutenticarAsync(ByVal usuarioAcceso As String, ByVal claveAcceso As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AutenticarAsync
            Return MyBase.Channel.AutenticarAsync(usuarioAcceso, claveAcceso)
        End Function
        
        ''' <summary>
        ''' The receipt goes as one string, already built by the caller; nothing is checked or
        ''' encoded here before it is sent.
        ''' </summary>
        Public Function EnviarComprobante(ByVal comprobanteElectronico As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.EnviarComprobante
            Return MyBase.Channel.EnviarComprobante(comprobanteElectronico)
        End Function
        
        Public Function EnviarComprobanteAsync(ByVal comprobanteElectronico As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.EnviarComprobanteAsync
            Return MyBase.Channel.EnviarComprobanteAsync(comprobanteElectronico)
        End Function
        
        ''' <summary>
        ''' AddBanco and the other Add methods below all follow one pattern: one string of data goes
        ''' in and one string comes back, and any format rules belong to the service.
        ''' </summary>
        Public Function AddBanco(ByVal dataBanco As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddBanco
            Return MyBase.Channel.AddBanco(dataBanco)
        End Function
        
        Public Function AddBancoAsync(ByVal dataBanco As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddBancoAsync
            Return MyBase.Channel.AddBancoAsync(dataBanco)
        End Function
        
        Public Function AddEjecutivo(ByVal dataEjecutivo As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddEjecutivo
            Return MyBase.Channel.AddEjecutivo(dataEjecutivo)
        End Function
        
        Public Function AddEjecutivoAsync(ByVal dataEjecutivo As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddEjecutivoAsync
            Return MyBase.Channel.AddEjecutivoAsync(dataEjecutivo)
        End Function
        
        Public Function AddFondo(ByVal dataFondo As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddFondo
            Return MyBase.Channel.AddFondo(dataFondo)
        End Function
        
        Public Function AddFondoAsync(ByVal dataFondo As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddFondoAsync
            Return MyBase.Channel.AddFondoAsync(dataFondo)
        End Function
        
        Public Function AddInmueble(ByVal dataInmueble As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddInmueble
            Return MyBase.Channel.AddInmueble(dataInmueble)
        End Function
        
        Public Function AddInmuebleAsync(ByVal dataInmueble As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddInmuebleAsync
            Return MyBase.Channel.AddInmuebleAsync(dataInmueble)
        End Function
        
        Public Function AddProveedor(ByVal dataProveedor As String) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddProveedor
            Return MyBase.Channel.AddProveedor(dataProveedor)
        End Function
        
        Public Function AddProveedorAsync(ByVal dataProveedor As String) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.AddProveedorAsync
            Return MyBase.Channel.AddProveedorAsync(dataProveedor)
        End Function
        
        ''' <summary>
        ''' The company code, the date range and the state filter are passed as they are; the
        ''' DataSet is rebuilt from the SOAP reply, with the tables the service chose to send.
        ''' </summary>
        Public Function CargarPagosProveedores(ByVal pCodigoCompania As Integer, ByVal pFechaInicio As Date, ByVal pFechaFinal As Date, ByVal pEstado As String) As System.Data.DataSet Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.CargarPagosProveedores
            Return MyBase.Channel.CargarPagosProveedores(pCodigoCompania, pFechaInicio, pFechaFinal, pEstado)
        End Function
        
        Public Function CargarPagosProveedoresAsync(ByVal pCodigoCompania As Integer, ByVal pFechaInicio As Date, ByVal pFechaFinal As Date, ByVal pEstado As String) As System.Threading.Tasks.Task(Of System.Data.DataSet) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.CargarPagosProveedoresAsync
            Return MyBase.Channel.CargarPagosProveedoresAsync(pCodigoCompania, pFechaInicio, pFechaFinal, pEstado)
        End Function
        
        ''' <summary>
        ''' Sends three integer keys and returns the service's string reply; the proxy does not
        ''' check that the keys exist.
        ''' </summary>
        Public Function ActualizarPagosProveedores(ByVal pCodigoCompania As Integer, ByVal pCodigoGasto As Integer, ByVal pCodigoProveedor As Integer) As String Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.ActualizarPagosProveedores
            Return MyBase.Channel.ActualizarPagosProveedores(pCodigoCompania, pCodigoGasto, pCodigoProveedor)
        End Function
        
        Public Function ActualizarPagosProveedoresAsync(ByVal pCodigoCompania As Integer, ByVal pCodigoGasto As Integer, ByVal pCodigoProveedor As Integer) As System.Threading.Tasks.Task(Of String) Implements Global.MiveZa.CRIntegraFactura.wsComprobantesElectronicosSoap.ActualizarPagosProveedoresAsync
            Return MyBase.Channel.ActualizarPagosProveedoresAsync(pCodigoCompania, pCodigoGasto, pCodigoProveedor)
        End Function
    End Class
End Namespace
