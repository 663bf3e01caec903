Imports App

Public Class APITAPP
    ''' <summary>
    ''' Requests a token from the service on the given port by posting the license together with the
    ''' type-3 license Id and Descrip as a JSON body.
    ''' </summary>
    Public Shared Function getToken(iPuerto As Integer) As String

        Dim iTipo3 As TalteRex.Licencias.cLicT3 = SharedServices.ConnectorPrimary.getLicenciaTipo3

        Dim opara As New CustomerLicense(Of String, String, String)(SharedServices.LicenseResponse.Licencia, iTipo3.Id, iTipo3.Descrip)

        Dim oClient As New RestSharp.RestClient(String.Format(My.Resources.APITAPP.uriBase, iPuerto))

        Dim oRequest As New RestSharp.RestRequest(RestSharp.Method.POST)
        oRequest.AddHeader(My.Resources.APITAPP.HeaderKey1, My.Resources.APITAPP.HeaderAccept)
        oRequest.AddHeader(My.Resources.APITAPP.HeaderKey2, My.Resources.APITAPP.HeaderContent)
        oRequest.AddHeader(My.Resources.APITAPP.HeaderKey3, My.Resources.APITAPP.HeaderContent)

        oRequest.AddJsonBody(opara)

        Try
            Dim oResp As RestSharp.IRestResponse = oClient.Execute(oRequest)

            ' A non-OK status returns a formatted error text instead of a token, so callers
            ' receive a string in every case and cannot tell the two apart by type.
            If oResp.StatusCode = My.Resources.APITAPP.httpOK Then
                Return oResp.Content.Replace(My.Resources.APITAPP.quotes, "")
            Else
                Return String.Format(My.Resources.APITAPP.tokenError, oResp.StatusCode, oResp.ErrorMessage)
            End If

        Catch ex As Exception
            ' Only failures inside Execute and the response handling are caught here; they are
            ' logged and the default resource string is returned.
            SharedServices.TextLogger.TXTLogJson(String.Format(My.Resources.APITAPP.tokenEx, ex.Message))
        End Try
        Return My.Resources.APITAPP.defaultString
    End Function
End Class
