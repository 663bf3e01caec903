' Handlers on the main form that show and reconcile fiscal printer data. A date button loads Z
' report totals into four labels. RefreshTaxLabels shows the rates stored by DataAccess next to
' the rates read from the printer. SaveTaxes sends the stored rates to the printer and then calls
' RefreshTaxLabels so both sets are read again. Other clicks toggle a global flag from the Ctrl
' key or act on AppState.ReservedText.
Namespace CYRILIO
Partial Public Class FrmPpal
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private WithEvents lbTotal As DevComponents.DotNetBar.LabelX
    Private WithEvents lbTAX As DevComponents.DotNetBar.LabelX
    Private WithEvents lbBase As DevComponents.DotNetBar.LabelX
    Private WithEvents lbExento As DevComponents.DotNetBar.LabelX

    Private WithEvents lbNroZ As DevComponents.DotNetBar.LabelX
    Private WithEvents TaxALabel As DevComponents.DotNetBar.LabelX
    Private WithEvents TaxRLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents TaxGLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents InvoiceTaxALabel As DevComponents.DotNetBar.LabelX
    Private WithEvents InvoiceTaxRLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents InvoiceTaxGLabel As DevComponents.DotNetBar.LabelX

    Private WithEvents btnUPTax As DevComponents.DotNetBar.ButtonX
    Private WithEvents TaxMessageLabel As DevComponents.DotNetBar.LabelX

    Private Sub LoadZReportForDate(sender As Object, e As EventArgs) Handles ZDayButton.Click
        ' The date comes from the FechaA picker, and the returned totals object fills every label
        ' below.
        Dim ZDate As cRptZDate = Licensing.FiscalPrinterCommands.GetZReportTotals(Me.FechaA.Value)
        lbNroZ.Text = ZDate.ZNumber
        ' All four amounts share one number format so they display alike.
        lbExento.Text = ZDate.Exento.ToString("N2")
        lbBase.Text = ZDate.Base.ToString("N2")
        lbTAX.Text = ZDate.TaxAmount.ToString("N2")
        lbTotal.Text = ZDate.Total.ToString("N2")
    End Sub

    Private Sub UpdateCtrlModifier(sender As Object, e As EventArgs) Handles LbEmpre.Click
        ' The flag is cleared first, so any click without Ctrl alone held turns it off (Ctrl plus
        ' Shift counts as off), and the layout then follows the flag.
        Licensing.AppGlobals._isTrial = False
        If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then Licensing.AppGlobals._isTrial = True
        SetWideLayout(Licensing.AppGlobals._isTrial)
    End Sub

    Private Sub RefreshTaxLabels()
        'Tasas del Momento
        Dim currentTaxes As TAXES = DataAccess.getTaxes()
        TaxGLabel.Text = currentTaxes.GeneralTaxCode & "%"
        TaxRLabel.Text = currentTaxes.ReducedTaxCode & "%"
        TaxALabel.Text = currentTaxes.AdditionalTaxCode & "%"

        'Tasas Impresa en FISCAL -------------------
        Dim taxesIF As TAXES = Licensing.FiscalPrinterCommands.ReadTaxRates()
        ' Printer rates fill a second set of labels so they can be compared with the system rates
        ' above.
        InvoiceTaxGLabel.Text = taxesIF.GeneralTaxCode & "%"
        InvoiceTaxRLabel.Text = taxesIF.ReducedTaxCode & "%"
        InvoiceTaxALabel.Text = taxesIF.AdditionalTaxCode & "%"


        'MENSAJES 
        TaxMessageLabel.Visible = False
        ' The message is shown only for manufacturer codes "3" and "4".
        Select Case Licensing.AppState.Manufacturer
            Case "3", "4"
                TaxMessageLabel.Visible = True
            Case Else
        End Select

        'Boton para actualizar las tasas en Fiscal
        btnUPTax.Enabled = False
        ' Both conditions must hold: the model label is not "SPS-37", and a session id above zero
        ' is set.
        If lbModelo.Text <> "SPS-37" And Licensing.AppGlobals._sessionId > 0 Then
            btnUPTax.Enabled = True
        End If

    End Sub

    Private Sub SaveTaxes(sender As Object, e As EventArgs) Handles btnUPTax.Click
        Dim resp As RespSQL = DataAccess.putTAXES()
        Dim TaxesFiscal As TAXES = New TAXES
        ' The rates are read back from the labels filled by RefreshTaxLabels, with the trailing
        ' percent sign removed, so that method must have run first.
        TaxesFiscal.GeneralTaxCode = TaxGLabel.Text.TrimEnd("%"c)
        TaxesFiscal.ReducedTaxCode = TaxRLabel.Text.TrimEnd("%"c)
        TaxesFiscal.AdditionalTaxCode = TaxALabel.Text.TrimEnd("%"c)

        ' The printer receives the system rates shown in the labels.
        Licensing.FiscalPrinterCommands.ProgramTaxRates(TaxesFiscal)
        ' Reading both sources again lets the printer labels confirm the new rates.
        RefreshTaxLabels()

    End Sub

    Private Sub PrintReport(sender As Object, e As EventArgs) Handles lbSerial.Click
        ' Copies ReservedText to the clipboard; nothing is printed.
        Licensing.UtilityModule.CopyToClipboard(Licensing.AppState.ReservedText)
    End Sub

    Private Sub ReservedEmptyHandler()
    End Sub

    Private Sub ReadZReportIfSet(sender As Object, e As EventArgs) Handles btReset.Click
        ' The open printer document is cancelled only when ReservedText is non-empty.
        If Licensing.AppState.ReservedText <> "" Then
            Licensing.FiscalPrinterCommands.CancelOpenDocument()
        End If
    End Sub
End Class
End Namespace
