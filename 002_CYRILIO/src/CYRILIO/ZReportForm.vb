Imports Licensing

Namespace CYRILIO
''' <summary>
''' Tile "Guardar Z": reads from the printer the Z reports after the last one stored for its serial, up to
''' the printer's daily closure counter, and stores them (serial, number, date and the report amounts) for
''' the sales book.
''' </summary>
Public Class ZReportForm
    Private _desde As Integer = 1
    Private _hasta As Integer = 0

    Private Sub ZReportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = AppResources.Icon
        lstZ.Items.Clear()
        lbSerial.Text = AppState.ReservedText
        Try
            _desde = CInt(DataAccess.getUltNroZ(New cBuscar With {.sSerial = AppState.ReservedText}))
        Catch ex As Exception
            Database.WriteLog(String.Format(My.Resources.e_report, ex.Message, ex.StackTrace), 1, True)
            _desde = 1
        End Try
        _hasta = AppState.ReservedCounter
        lbRango.Text = String.Format("Z {0} - {1}", _desde, _hasta)
        btGuardar.Enabled = _hasta >= _desde
    End Sub

    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        btGuardar.Enabled = False
        For Each z In StoreZReports(AppState.ReservedText, _desde, _hasta)
            lstZ.Items.Add(String.Format("Z {0}  {1:dd/MM/yyyy}", z.NumberOfLastZReport, z.ZReportDate))
        Next
    End Sub

    ''' <summary>
    ''' Reads the Z reports numbered desde..hasta from the printer and stores each one; returns those stored.
    ''' </summary>
    Public Shared Function StoreZReports(ByVal serial As String, ByVal desde As Integer, ByVal hasta As Integer) As List(Of TfhkaNet.IF.VE.ReportData)
        Dim stored As New List(Of TfhkaNet.IF.VE.ReportData)
        If hasta < desde Then Return stored
        For Each z In FiscalPrinterCommands.ReadZReports(desde, hasta)
            If DataAccess.putZReport(serial, z) > 0 Then stored.Add(z)
        Next
        Return stored
    End Function
End Class
End Namespace
