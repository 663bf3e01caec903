' Builds a TalteRex.cReporte request for the transaction held in a cCydeTra and passes it to
' SharedServices.ConnectorPrimary.ReportBuilder. Both overloads pick the report template from
' TipoFac, limit the report to the transaction's NroUnico and pass the configured VersionAnnual.
' The one-argument form takes the device and copy count from configuration. The overload with
' sImpresora prints one copy to the given device with output "PDF 640x460". Exceptions are written
' through SharedServices.TextLogger and do not reach the caller.
Imports MiveZa
Imports CydeTra

Namespace Global.App
Module ReportPrinter

    Public Function PrintReport(ByVal oTotalApp As cCydeTra) As Boolean
        Dim oTransERP As cTransERP = oTotalApp.oTransERP
        Dim oConfig As cConfig = oTotalApp.oConfig

        Dim c101 As String
        ' Only the exact value "VE" selects the template from getRpt(101). Any other TipoFac,
        ' including an empty one, falls through to getRpt(151).
        If oTransERP.TipoFac = "VE" Then
            c101 = MiveZa.SpoolerQueries.getRpt(101)
        Else
            c101 = MiveZa.SpoolerQueries.getRpt(151)
        End If

        Try
            Dim Impresora As String = oConfig.oFactElec.ImpresoraWindows
            Dim Salida As String = "Impresora"

            ' A configured printer name of "PDF" switches the output to a file. Any other name is
            ' used as the device with printer output, which repeats the defaults set just above.
            Select Case oConfig.oFactElec.ImpresoraWindows
                Case "PDF"
                    Impresora = "PDF"
                    Salida = "Archivo"
                Case Else
                    Impresora = oConfig.oFactElec.ImpresoraWindows
                    Salida = "Impresora"
            End Select

            Dim oRpt As New TalteRex.cReporte
            With oRpt
                .Tipo = CInt("0")
                .Rtm = c101
                .Dispositivo = Impresora
                .Copias = oConfig.NroCopias
                .Campos = ""
                .Operador = ""
                ' The filter quotes NroUnico, so NroUnico 123 gives IdTransaccion='123'.
                .Filtro = String.Format("IdTransaccion='{0}'", oTransERP.NroUnico)
                .Salida = Salida
                .SAVersion = oTotalApp.oConfig.VersionAnnual

            End With

            Dim nRes = SharedServices.ConnectorPrimary.ReportBuilder(oRpt)

        Catch ex As Exception
            ' The log records TipoFac and NumeroD. The result is True whether or not this branch
            ' ran.
            SharedServices.TextLogger.TXTLogJson(String.Format("Error de Impresion -> TipoFac: {0} Factura Numero: {1} Exception: {2} StackTrace: {3}", oTransERP.TipoFac, oTransERP.NumeroD, ex.Message, ex.StackTrace))
        End Try
        Return True

    End Function
    Public Function PrintReport(ByVal oTotalApp As cCydeTra, ByVal sImpresora As String) As Boolean
        Dim oTransERP As cTransERP = oTotalApp.oTransERP
        Dim oConfig As cConfig = oTotalApp.oConfig

        Dim c101 As String
        If oTransERP.TipoFac = "VE" Then
            c101 = MiveZa.SpoolerQueries.getRpt(101)
        Else
            c101 = MiveZa.SpoolerQueries.getRpt(151)
        End If

        Try

            Dim oRpt As New TalteRex.cReporte
            With oRpt
                .Tipo = CInt("0")
                .Rtm = c101
                .Dispositivo = sImpresora
                .Copias = 1
                .Campos = ""
                .Operador = ""
                .Filtro = String.Format("IdTransaccion='{0}'", oTransERP.NroUnico)
                .Salida = "PDF 640x460"
                .SAVersion = oTotalApp.oConfig.VersionAnnual

            End With

            Dim nRes = SharedServices.ConnectorPrimary.ReportBuilder(oRpt)

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format("Error de Impresion -> TipoFac: {0} Factura Numero: {1} Exception: {2} StackTrace: {3}", oTransERP.TipoFac, oTransERP.NumeroD, ex.Message, ex.StackTrace))
        End Try
        Return True

    End Function


End Module
End Namespace
