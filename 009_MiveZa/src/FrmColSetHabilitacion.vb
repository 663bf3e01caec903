' Gives a confirmation-driven screen for creating or deleting a set of test documents. Creation
' passes oConf and the three numeric inputs (iiFacturas, iiNotaCredito, iiNotaDebito) to
' TFVPCol.putDocumentosPruebas. Deletion calls ADColVP.putEliminarTransacciones and reports
' through a toast. After either succeeds, FrmConf and this form are closed.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar.SuperGrid
Imports CydeTra
Imports TalteRex
Imports System.Drawing.Printing
Imports App
Public Class FrmColSetHabilitacion
    ''' <summary>
    ''' Must be assigned before either button is clicked, because both handlers read it.
    ''' </summary>
    Public oConf As CydeTra.cConfig
    Private Sub btCrearTransacciones_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCrearTransacciones.Click
        Dim msgResp = MsgBox("¿Está seguro de generar un conjunto de documentos para habilitación en estado INFORMADO Colombia?", MsgBoxStyle.YesNo, ProgramSettings.ProgramInfo.sNombre)
        If msgResp = MsgBoxResult.Yes Then
            ' Runs only when the user answers Yes; the counts are taken as the inputs currently
            ' show them.
            TFVPCol.putDocumentosPruebas(Me.oConf, Me.iiFacturas.Value, Me.iiNotaCredito.Value, Me.iiNotaDebito.Value)
            msgResp = MsgBox("El conjunto de documentos para habilitación fue creado éxitosamente.", MsgBoxStyle.OkOnly, ProgramSettings.ProgramInfo.sNombre)
            My.Forms.FrmConf.Close()
            Me.Close()
        End If
    End Sub
    Private Sub btEliminarSetTransacciones_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btEliminarSetTransacciones.Click
        Dim sMsg As String = "El set de documentos para habilitación ha sido eliminado exitosamente."
        ' Only the first element of CodEsta is passed.
        Dim oRet As cRespTran = ADColVP.putEliminarTransacciones(Me.oConf.CodSucu, Me.oConf.CodEsta(0))
        If (oRet.EsError = True) Then
            sMsg = oRet.ErrorMsg
        End If
        ' The toast shows for 4000 ms and carries either the success text or the returned error
        ' message.
        Dim oToast As IntPtr = ToastNotification.Show(Me, sMsg, 4000)
        ' On error the forms stay open, so the user can try again.
        If (oRet.EsError = True) Then
            Exit Sub
        End If
        Dim msgResp = MsgBox("Set de documentos para habilitación eliminado éxitosamente.", MsgBoxStyle.OkOnly, ProgramSettings.ProgramInfo.sNombre)
        My.Forms.FrmConf.Close()
        Me.Close()
    End Sub
    Private Sub FrmColSetHabilitacion_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            ' Enter is marked handled and turned into a Tab, so it moves focus instead of reaching
            ' the control.
            SendKeys.Send("{TAB}")
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

End Class
