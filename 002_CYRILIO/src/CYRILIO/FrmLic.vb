' Runs a two-step license activation dialog. Loading leaves just the access code editable; a
' successful code check through LicenseService opens the key field and accept button. Accepting
' submits the key held in the shared License object, then may close this form or the main form,
' depending on AppGlobals._retryCount.
Imports Licensing

Namespace CYRILIO
Public Class FrmLic
    Public License As New LicenseData

    Private Sub FrmLic_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Icon = AppResources.Icon

            '' Características principales del programa:
            lbDescrip.Text = HelpLibrary.SplitResponse()(0)

            ' Start state: key entry is off and cleared, so accepting cannot happen before a
            ' successful check.
            txtCodAC.Enabled = True
            bttComprobar.Enabled = True
            txtKeyAC.Enabled = False
            txtKeyAC.Text = ""
            bttAceptar.Enabled = False

        Catch ex As Exception
            Dim mErr As String = String.Format("Mensaje de Error: {0}, Stack Trace: {1}", ex.Message, ex.StackTrace)
            Database.WriteLog(mErr, 1, True)
            Debug.Print(ex.Message)
        End Try
    End Sub

    Private Sub bttComprobar_Click(sender As Object, e As EventArgs) Handles bttComprobar.Click
        ' Validar Código de Activación:
        License.AccessCode = txtCodAC.Text.ToUpper
        Dim Valores() As String = LicenseService.PostLicenseData(License)
        ' With 101 or 102 the code step is locked and the key step opened; any other result just
        ' shows both values and leaves the code editable for another try.
        Select Case Valores(0)
            Case 101, 102
                txtCodAC.Enabled = False
                bttComprobar.Enabled = False
                bttAceptar.Enabled = True
                txtKeyAC.Enabled = True
                txtKeyAC.Focus()
                MsgBox(String.Format("Información adicional: {0}", Valores(1)), MsgBoxStyle.OkOnly, AppGlobals._logFolder)

            Case Else
                MsgBox(String.Format("Descripción: {0}. Info_AD: {1}", Valores(0), Valores(1)), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        End Select
    End Sub

    Private Sub bttAceptar_Click(sender As Object, e As EventArgs) Handles bttAceptar.Click
        ' Validar KeyActiva:
        License.sKeyAC = txtKeyAC.Text.ToUpper
        Dim Valores() As String = LicenseService.SubmitKeyCode(License)
        MsgBox(String.Format("Descripción: {0}. Info_AD: {1}", Valores(0), Valores(1)), MsgBoxStyle.OkOnly, AppGlobals._logFolder)

        ' With count 1 or 2 and one company, or with count 3, the main form closes unless the
        ' result is 104; with 1 or 2 and several companies, just this form closes.
        Select Case AppGlobals._retryCount
            Case 1, 2
                If LicenseService.Companies.Count = 1 Then
                    If Valores(0) <> 104 Then
                        My.Forms.FrmPpal.Close()
                    End If
                Else
                    Me.Close()
                End If

            Case 3
                If Valores(0) <> 104 Then
                    My.Forms.FrmPpal.Close()
                End If
        End Select
    End Sub

    Private Sub FrmLic_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter moves focus to the next control instead of being typed; Escape closes the form.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
