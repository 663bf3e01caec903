''' <summary>
''' Form that loads an RTM format file through ADRTM.putFormatos and reports the outcome. The caller
''' sets FormatName and oRTMInfo before showing it. Both action buttons share one handler, which
''' picks the format kind by which button was clicked.
''' </summary>
Public Class FrmCargarFormato
    Public FormatName As String
    Public oRTMInfo As System.IO.FileInfo

    Private Sub FrmCargarFormato_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbMensaje.Text = String.Format("{0}Cargue del archivo en memória RTM ''{1}''.", "", FormatName)
        ' Initial focus goes to the cancel button.
        btCancelar.Select()
    End Sub

    Private Sub btRTM_Click(sender As Object, e As EventArgs) Handles btProbarFactura.Click, btNotaCredito.Click
        ' Passes True when the clicked button is btProbarFactura and False for btNotaCredito,
        ' along with the caller's file.
        Dim result As Object = ADRTM.putFormatos(DirectCast(sender, DevComponents.DotNetBar.ButtonX).Name = "btProbarFactura", oRTMInfo)
        Dim sMensaje As String = ""

        ' 0 means success, 1 means an error, and any other value is reported as a missing file.
        Select Case result
            Case 0 : sMensaje = "Cargue del archivo en memori RTM exitosa."
            Case 1 : sMensaje = "Se produjo una error en el cargue del archivo en memória RTM."
            Case Else : sMensaje = "El archivo RTM especificado no existe en el directorio, reverifíquelo."
        End Select

        ' Shows the raw result code, then the message, for 4000 milliseconds.
        Dim DialogResult = DevComponents.DotNetBar.ToastNotification.Show(Me, String.Format("Resultado del cargue del archivo en memória RTM {0}", result) & sMensaje, 4000, DevComponents.DotNetBar.eToastPosition.BottomCenter)
    End Sub

    Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub
End Class
