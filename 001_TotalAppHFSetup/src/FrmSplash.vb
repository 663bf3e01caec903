''' <summary>
''' Splash screen of the setup program; FrmPpal also takes its icon from here.
''' </summary>
Public Class FrmSplash

    Private Sub FrmSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbTitulo.Text = My.Application.Info.Title
        lbVersion.Text = String.Format("Versión {0}", My.Application.Info.Version)
    End Sub

End Class
