Imports TalteRex.Constantes
Imports System.Threading
Imports System.Globalization
Imports DevComponents.DotNetBar
Imports App

''' <summary>
''' Login dialog that checks a user in three steps: Return in the user box looks up the user through
''' the primary connector, Return in the password box compares the password, and the accept button
''' checks both again before opening FrmConf. Only the codes SYSDBA, SPECIAL and SOPORTE get
''' through, and the login form closes when FrmConf closes.
''' </summary>
Public Class FrmLogin
    Dim SuperUser As Boolean = False
    Dim EsSp As Boolean = False

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = Resources2.Icon
        ' Every later number and date format on this UI thread follows en-US, whatever the
        ' machine's culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Me.EsSp = False
    End Sub

    Private Sub FrmLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txUsuario.Focus()
    End Sub

    Private Sub txUsuario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txUsuario.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            Dim EsUsuario As TalteRex.cUsuario = SharedServices.ConnectorPrimary.getUsuario(txUsuario.Text)
            ' The lookup may return Nothing, and then ?. yields Nothing, so only the literal
            ' SOPORTE in any letter case unlocks the password box.
            If EsUsuario?.CodUsua IsNot Nothing Or txUsuario.Text.ToUpper = "SOPORTE" Then
                txPassword.Enabled = True
                txPassword.Text = ""
                txPassword.Focus()
            Else
                Dim Message As String = "Usuario Invalido"
                Dim h As IntPtr = ToastNotification.Show(Me, Message, 3000)
                txUsuario.Text = ""
            End If
        Else
            ' Any other key in the user box disables accept and clears the password, so a changed
            ' name needs its password again.
            btAceptar.Enabled = False
            txPassword.Text = ""
        End If
    End Sub

    Private Sub txPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txPassword.KeyPress
        EsSp = False
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            Dim Password As String = SharedServices.ConnectorPrimary.getPasswordReal(txUsuario.Text)
            ' Both sides go through UCase, so the check ignores case: "abc" matches "ABC".
            If UCase(Password) = UCase(txPassword.Text) Or EsSp Then
                btAceptar.Enabled = True
                btAceptar.Focus()
            Else
                EsSp = False
                Dim Message As String = "Password Invalido"
                Dim h As IntPtr = ToastNotification.Show(Me, Message, 3000)
                txPassword.Text = ""
            End If
        End If
    End Sub

    Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles btAceptar.Click
        Dim EsPri As Boolean
        Dim EsUsuario As TalteRex.cUsuario = SharedServices.ConnectorPrimary.getUsuario(txUsuario.Text)
        ' AndAlso stops the password lookup and the CodUsua read when the user lookup returns
        ' Nothing.
        If EsUsuario IsNot Nothing AndAlso UCase(SharedServices.ConnectorPrimary.getPasswordReal(txUsuario.Text)) = UCase(txPassword.Text) Then
            Select Case EsUsuario.CodUsua
                Case "SYSDBA", "SPECIAL", "SOPORTE"
                    EsPri = True
            End Select
        End If
        If EsSp Or EsPri Then
            ' The login form stays hidden while FrmConf is open as a modal dialog, and closes
            ' after it.
            Me.Hide()
            SharedServices.TextLogger.TXTLogJson($"Inicia Sesion el Usuario, {txUsuario.Text.ToUpper}")
            Dim ResDialog As DialogResult = My.Forms.FrmConf.ShowDialog
        Else
            Dim Message As String = "Usuario sin Acceso"
            Dim h As IntPtr = ToastNotification.Show(Me, Message, 3000)
        End If

        txUsuario.Text = ""
        txPassword.Text = ""
        btAceptar.Enabled = False
        If EsSp Or EsPri Then Me.Close() Else txUsuario.Focus()
    End Sub

    Private Sub btCancelar_Click(sender As Object, e As EventArgs) Handles btCancelar.Click
        ' Cancel closes only when both boxes are already empty; otherwise the first press just
        ' clears them.
        If txUsuario.Text = "" And txPassword.Text = "" Then Me.Close()
        txUsuario.Text = ""
        txPassword.Text = ""
        txUsuario.Focus()
    End Sub

End Class
