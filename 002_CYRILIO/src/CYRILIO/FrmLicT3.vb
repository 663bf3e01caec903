' Collects a company name and ID for a third-tier license. Clicking the check button uppercases
' both, strips all but letters and digits, stores them in the public dat object, logs them through
' LicenseService and closes the form.
Imports System.Text.RegularExpressions
Imports Licensing

Namespace CYRILIO
Public Class FrmLicT3

    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Public dat As New LicenseData
#Region "Load Form"


    Private Sub FrmLicMem_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Me.Icon = AppResources.Icon

            Me.bttComprobar.Enabled = True

        Catch ex As Exception
            ' Load errors are logged with message and stack trace, and the form still opens.
            Database.WriteLog(String.Format(My.Resources.e_report, ex.Message, ex.StackTrace), 1, True)
            Debug.Print(ex.Message)
        End Try
    End Sub
#End Region


#Region "Botón Comprobar"

    Private Sub bttComprobar_Click(sender As System.Object, e As System.EventArgs) Handles bttComprobar.Click

        Dim oRe As New LicenseType
        ' Only digits, ASCII letters, accented vowels and ñ survive, so "ab-12 ñ" becomes "AB12Ñ".
        oRe.Descrip = Regex.Replace(Me.txEmpre.Text.ToUpper, "[^0-9a-zA-ZÁÉÍÓÚáéíóúñÑ]", "")
        oRe.Id = Regex.Replace(Me.txID.Text.ToUpper, "[^0-9a-zA-ZÁÉÍÓÚáéíóúñÑ]", "")
        Me.dat.Tier3Data = oRe
        LicenseService.LogT3Entry(oRe)

        ' The form closes on every click, even when both fields end up empty.
        Me.Close()


    End Sub
#End Region


End Class


End Namespace
