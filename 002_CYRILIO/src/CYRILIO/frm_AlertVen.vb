' Shows a timed expiry notice: on load it turns the shared days-left count into a category text
' and a display time, fills the label, then starts the timer, whose first tick closes the form;
' closing the form also stops the timer.
Imports Licensing

Namespace CYRILIO
Public Class frm_AlertVen
    Dim timeSec As Integer = 0
    ''' <summary>
    ''' Seconds the notice stays open; each band below sets it, and a count outside every band keeps
    ''' this default.
    ''' </summary>
    Dim timeAlert As Integer = 5

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    Private Sub frm_AlertVen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        TimeMSg.Enabled = False
    End Sub

    Private Sub frm_AlertVen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When there are expiry warnings, the shared counter is overwritten with the minimum days
        ' left, so that value chooses the band below.
        If Database.ExpiryWarnings <> "" Then
            AppGlobals._sessionId = CInt(Database.MinDaysLeft)
        End If

        Dim msgCls As String = ""
        If AppGlobals._sessionId <= 30 And AppGlobals._sessionId >= 16 Then
            msgCls = "Prompto"
            timeAlert = 5
        ElseIf AppGlobals._sessionId <= 15 And AppGlobals._sessionId >= 7 Then
            msgCls = "Proximo"
            timeAlert = 5
        ElseIf AppGlobals._sessionId <= 6 And AppGlobals._sessionId >= 3 Then
            msgCls = "Próximo"
            timeAlert = 30
        ElseIf AppGlobals._sessionId <= 2 And AppGlobals._sessionId >= -9999 Then
            msgCls = "Vencido"
            timeAlert = 60
        End If

        If Database.ExpiryWarnings <> "" Then
            LbDoc.Text = "Documento: " & Database.ExpiryWarnings & vbCrLf & "Vencimiento Cliente " _
                        & msgCls & vbCrLf & "Fecha de Vencimiento: "
        Else
            LbDoc.Text = "No Hay más documentos " & AppGlobals._sessionId & vbCrLf & "Vencimiento Cliente " _
                        & msgCls & vbCrLf & "Fecha de Vencimiento: "
        End If

        ' A count of 4 days falls in the 3 to 6 band, giving 30 seconds, so the interval becomes
        ' 30000 ms.
        TimeMSg.Interval = CInt(TimeSpan.FromSeconds(timeAlert).TotalMilliseconds)
        TimeMSg.Enabled = True
    End Sub

    Private Sub TimeMSg_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeMSg.Tick
        TimeMSg.Enabled = False
        Me.Close()
    End Sub

    Private Sub lbDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbDoc.Click

    End Sub
End Class
End Namespace
