' Normalizes a client's fiscal data by country. getDatos chooses the Panama or Venezuela routine
' by country code and returns the client unchanged for any other code. Both routines split ID3 on
' dots and write the parsed parts back onto the same client object, which they return.
Imports System.Text.RegularExpressions
Imports TalteRex

Public Class DatosFiscalCliente
    ''' <summary>The Panamanian ID type taken as the default one (TipoID3 1, TipoCli 0).</summary>
    Private Const Default2 As String = "Default"

#Disable Warning IDE0060 ' Remove unused parameter
    Public Shared Function getDatos(sCodPais As String, oClie As CydeTra.cClient) As CydeTra.cClient
#Enable Warning IDE0060 ' Remove unused parameter
        Select Case sCodPais
            Case "PAN"
                Return getDatosPan(oClie)
            Case "VEN"
                Return getDatosVen(oClie)
            Case Else

        End Select
        Return oClie
    End Function

    Private Shared Function getDatosPan(oClient As CydeTra.cClient) As CydeTra.cClient
        Dim oClie1 As New CydeTra.cClient

        Dim aID3 = oClient.ID3.Split(".")
        ' Example: ID3 "RUC.123.45" gives type "RUC", CI "123" and check digit 45. A missing part
        ' falls back to an empty CI or a -1 check digit.
        Dim sTipo As String = If(aID3.Length > 0, aID3(0), [Default2])
        Dim sCI As String = If(aID3.Length > 1, aID3(1), "")
        Dim iDV As Integer = If(aID3.Length > 2, aID3(2), -1)
        ' Keeps only the first run of digits, so "(507) 555-1234" becomes "507". A phone with no
        ' digits becomes "".
        Dim rTel As New Regex("(\d+)")
        Dim resTel = rTel.Match(oClient.Telef)
        Dim sTel As String = If(resTel.Success, resTel.Value, "")

        'Se eximió el control del RUC
        Dim iTipoID3 As Short = 0
        Dim iTipoCli As Integer = 0
        ' Any unlisted type leaves both codes at 0, the same result as "NIF".
        Select Case sTipo
            Case "NIF"
                iTipoCli = 0
            Case [Default2]
                iTipoCli = 0
                iTipoID3 = 1
            Case "RUC"
                iTipoID3 = 1
                iTipoCli = 1
            Case "PasaP"
                iTipoCli = 2
            Case "CIP"
                iTipoCli = 3
        End Select

        ' Overwrites the caller's object in place, and ID3 loses its type prefix, so running this
        ' twice would parse the already stripped value.
        With oClient
            .ID3 = sCI
            .TipoID3 = iTipoID3
            .TipoCli = iTipoCli
            .EstadoCod = 8
            .EstadoDescrip = CydeTra.cConstantes.EstadoDescrip
            .CiudadCod = 8008
            .CiudadDescrip = CydeTra.cConstantes.EstadoDescrip
            .MunicipioCod = 8008021
            .MunicipioDescrip = CydeTra.cConstantes.MunicipioDescrip
            .DigitoVerificador = iDV
            .Telef = sTel
        End With

        Return oClient
    End Function

    Private Shared Function getDatosVen(oClient As CydeTra.cClient) As CydeTra.cClient
        Dim aID3 = oClient.ID3.Split(".")
        Dim sID3 As String = If(aID3.Length > 0, aID3(0), "")
        ' "V123.9" gives ID3 "V123" and check digit 9, which is also copied into oInfoCol.
        Dim iDV As Integer = If(aID3.Length > 1, aID3(1), -1)

        With oClient
            .ID3 = sID3
            .EstadoCod = 8
            .DigitoVerificador = iDV
        End With

        oClient.oInfoCol.DigitoVerificador = iDV

        Return oClient
    End Function

End Class
