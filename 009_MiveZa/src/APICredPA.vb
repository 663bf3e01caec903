' Talks to a remote REST service: it obtains a session token, downloads a list of headers, maps
' them to transaction records and posts processing results back. Every call goes through consumir,
' which picks the resource and HTTP verb from a request key, adds headers and a bearer-style
' token, and wraps the outcome in a cRestResponse instead of throwing. getEncabezados has to run
' before ObtenerDatos and putRespuesta, because it fills the shared token and header list that
' those two read. The shared fields are process-wide, so each later getEncabezados call replaces
' both.
Imports System.Net
Imports RestSharp
Imports Newtonsoft.Json
Imports TalteRex.Comun
Imports TalteRex.Extensiones
Imports CydeTra
Imports CydeTra.Extensiones.Extensiones
Imports App
Public Class APICredPA
    Shared sToken As String = ""
    Shared oEncabezados As New List(Of cEncabezado)

    ''' <summary>
    ''' Maps DataRequest to a resource and verb. One key selects a POST to one resource. The other
    ''' two keys share a second resource, one as a GET and one as a POST with Data as the JSON body.
    ''' An unmatched key leaves the resource empty and the verb as POST. Exceptions become a
    ''' response carrying a fixed status code and the exception message.
    ''' </summary>
    Private Shared Function consumir(DataRequest As String, Data As Object, sToken As String) As cRestResponse
        ' Sets the process-wide protocol setting to TLS 1.1 and 1.2 before the client is created.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 _
                    Or SecurityProtocolType.Tls12
        Dim wsAPI = EmbeddedStrings.ReadString(110786)
        wsAPI = EmbeddedStrings.ReadString(110859)
        Dim DataResource = ""
        Dim metodo = Method.POST
        Select Case DataRequest
            Case EmbeddedStrings.ReadString(110932)
                DataResource = EmbeddedStrings.ReadString(110957)
            Case EmbeddedStrings.ReadString(110943)
                DataResource = EmbeddedStrings.ReadString(110970)
                metodo = Method.GET
            Case EmbeddedStrings.ReadString(110950)
                DataResource = EmbeddedStrings.ReadString(110970)
        End Select
        Try
            Dim rClient As New RestClient(String.Format(EmbeddedStrings.ReadString(109884), wsAPI, DataResource))
            Dim mjRequest As RestRequest = New RestRequest(metodo)
            mjRequest.AddHeader(EmbeddedStrings.ReadString(109897), EmbeddedStrings.ReadString(109924))
            mjRequest.
                AddHeader(EmbeddedStrings.ReadString(109941), EmbeddedStrings.ReadString(109954)).
                AddHeader(EmbeddedStrings.ReadString(109987), EmbeddedStrings.ReadString(109954)).
                AddHeader(EmbeddedStrings.ReadString(110993), String.Format(EmbeddedStrings.ReadString(111020), sToken))
            ' Only the key that posts results attaches a body, so the token and GET requests send
            ' none.
            If DataRequest = EmbeddedStrings.ReadString(110950) Then
                Dim bodyRequest = mjRequest.AddJsonBody(Data)
            End If
            Dim rMJ As IRestResponse = rClient.Execute(mjRequest)
            ' Quotes are stripped from Content here, before callers deserialize it.
            Return New cRestResponse With {
                        .StatusCode = rMJ.StatusCode,
                        .Content = rMJ.Content.deleteQuotes,
                        .StatusDescription = rMJ.StatusDescription
                    }
        Catch ex As Exception
            Return New cRestResponse With {
                        .StatusCode = EmbeddedStrings.ReadString(110012),
                        .Content = ex.Message,
                        .StatusDescription = ex.Message
                    }

        End Try

    End Function

    Public Shared Function getEncabezados(oConfig As cConfig, oTran As cTransaccion) As List(Of cTransERP)

        ' Uses the first credential of the alternative data source as the key for getToken. A
        ' failed token call gives an empty string, and that empty string is still sent on the next
        ' request.
        sToken = getToken(oConfig.oOtraFuenteDatos.Credenciales(0))

        Dim rstMJ = consumir(EmbeddedStrings.ReadString(110943), "", sToken)
        If rstMJ.StatusCode = EmbeddedStrings.ReadString(110047) Then
            ' Replaces the shared header list, which ObtenerDatos searches later.
            oEncabezados = rstMJ.Content.toObj(Of List(Of cEncabezado))()
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(111041), oEncabezados.Count))
            ' Returned records are sorted by NumeroD. On a failed call, the else branch returns an
            ' empty list and leaves the previous shared list untouched.
            Return oEncabezados.Select(Function(cd) New cTransERP With {.NumeroD = cd.Numero, .OTipo = cd.Tipo, .FechaE = cd.Fecha}).OrderBy(Function(mm) mm.NumeroD).ToList()
        Else
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(111128), rstMJ.StatusCode, rstMJ.StatusDescription))
            Return New List(Of cTransERP)

        End If
    End Function

    Public Class cToken
        Public Property session_auth As String
    End Class

    Public Shared Function getToken(sAToken As String) As String

        Dim rst = consumir(EmbeddedStrings.ReadString(110932), "", sAToken)
        If rst.StatusCode = EmbeddedStrings.ReadString(111197) Then
            Return rst.Content.toObj(Of cToken)().session_auth
        Else
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(111204), rst.StatusCode, rst.StatusDescription))
            Return ""
        End If


    End Function
    Public Shared Function ObtenerDatos(oTrERP As cTransERP) As cTransERP
        Dim oTran As New cTransERP
        ' Matches on both number and type. If nothing matches, FirstOrDefault yields Nothing, and
        ' that is what EncabezadoToTrans receives.
        Dim oEncabezado = oEncabezados.Where(Function(cd) cd.Numero = oTrERP.NumeroD And cd.Tipo = oTrERP.OTipo).FirstOrDefault()
        oTran = Comun.EncabezadoToTrans(oEncabezado, oTrERP.NumeroD)
        Return oTran
    End Function
    Public Shared Function putRespuesta(oTF As cCydeTra)
        Dim oTran = oTF.oTransERP
        Dim oRep = oTF.oRespProv
        Dim data = New With {
.estado = oRep.EsError,
.tipo = oTran.OTipo,
.numero = oRep.Numero,
.estatus = oRep.ExceptionMensaje,
.metodo = oRep.HaciendaRespuesta,
.proveedor = oRep.ProveedorRespuesta,
.wsrespuesta = oRep.WSRespuesta,
.xml = oRep.XMLBase64Bytes,
.pdf = oRep.TransBase64Bytes
}

        ' Uses the token stored by the most recent getEncabezados. The response status is only
        ' logged and never checked.
        Dim rst = consumir(EmbeddedStrings.ReadString(110950), data, sToken)
        SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(111261), rst.StatusCode, rst.StatusDescription))
        Return 0
    End Function
End Class
