' Shows an X report from the printer dispatcher and lets the user print it. On load, the form asks
' `App.PrinterDispatcher` for the report data using `oaConfig`. It wraps that data in a
' `BindingSource` and binds each label's `Text` to one column, formatted with `stNumeros`. The
' print button sends the same `oaConfig` back to the dispatcher. Callers must set `oaConfig` and
' `stNumeros` before the form loads, because both are read only during `Load`.
Imports CydeTra
Public Class FrmReporteX
    ''' <summary>
    ''' Settings passed to both the report query and the print call; it is public so the opener can
    ''' replace the default instance before showing the form.
    ''' </summary>
    Public oaConfig As New cConfig
    ''' <summary>
    ''' Every label binds to this one source, so all labels show fields of the same current item.
    ''' </summary>
    Dim bsGrid As New BindingSource
    ''' <summary>
    ''' Standard .NET numeric format applied to every bound label; with "N" under an en-US culture,
    ''' 1234.5 displays as "1,234.50".
    ''' </summary>
    Public stNumeros As String = "N"
    Private Sub FrmReporteX_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = App.Resources2.Icon
        ' The returned data's columns must include every field name bound below, or adding that
        ' binding fails.
        Dim dtj = App.PrinterDispatcher.GetXReport(oaConfig)
        ' Set before the bindings are added so each binding can resolve its field name against
        ' this data.
        bsGrid.DataSource = dtj
        ' Only the first label is checked, as a marker that the whole set of bindings already
        ' exists; re-adding a binding for the same `Text` property of a control would raise an
        ' error.
        If lbExentoVentas.DataBindings.Count = 0 Then
            Dim rowBind As Binding
            rowBind = lbExentoVentas.DataBindings.Add("Text", bsGrid, "ExentoVentas")
            ' The format string is ignored unless formatting is enabled, so this must stay with
            ' each `FormatString` assignment.
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbExentoNC.DataBindings.Add("Text", bsGrid, "ExentoNC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbExentoTotal.DataBindings.Add("Text", bsGrid, "ExentoTotal")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            ' Each tax group repeats one pattern: a Ventas, an NC and a Total field, each on its
            ' own label.
            rowBind = lbGravable1Ventas.DataBindings.Add("Text", bsGrid, "Gravable1Ventas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable1NC.DataBindings.Add("Text", bsGrid, "Gravable1NC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable1Total.DataBindings.Add("Text", bsGrid, "Gravable1Total")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto1Ventas.DataBindings.Add("Text", bsGrid, "Impuesto1Ventas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto1NC.DataBindings.Add("Text", bsGrid, "Impuesto1NC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto1Total.DataBindings.Add("Text", bsGrid, "Impuesto1Total")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable2Ventas.DataBindings.Add("Text", bsGrid, "Gravable2Ventas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable2NC.DataBindings.Add("Text", bsGrid, "Gravable2NC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable2Total.DataBindings.Add("Text", bsGrid, "Gravable2Total")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto2Ventas.DataBindings.Add("Text", bsGrid, "Impuesto2Ventas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto2NC.DataBindings.Add("Text", bsGrid, "Impuesto2NC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto2Total.DataBindings.Add("Text", bsGrid, "Impuesto2Total")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable3Ventas.DataBindings.Add("Text", bsGrid, "Gravable3Ventas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable3NC.DataBindings.Add("Text", bsGrid, "Gravable3NC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbGravable3Total.DataBindings.Add("Text", bsGrid, "Gravable3Total")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto3Ventas.DataBindings.Add("Text", bsGrid, "Impuesto3Ventas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto3NC.DataBindings.Add("Text", bsGrid, "Impuesto3NC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbImpuesto3Total.DataBindings.Add("Text", bsGrid, "Impuesto3Total")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbIGTFVentas.DataBindings.Add("Text", bsGrid, "IGTFVentas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbIGTFNC.DataBindings.Add("Text", bsGrid, "IGTFNC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbIGTFTotal.DataBindings.Add("Text", bsGrid, "IGTFTotal")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbTotalVentas.DataBindings.Add("Text", bsGrid, "TotalVentas")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            rowBind = lbTotalNC.DataBindings.Add("Text", bsGrid, "TotalNC")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
            ' Last binding; any new report field needs its own label and a block in this same
            ' shape inside the guard.
            rowBind = lbTotalGeneral.DataBindings.Add("Text", bsGrid, "TotalGeneral")
            rowBind.FormattingEnabled = True
            rowBind.FormatString = stNumeros
            rowBind = Nothing
        End If
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        ' The click handler only delegates, so printing logic stays in one routine.
        Call pImprimir()
    End Sub
    Private Sub pImprimir()
        ' Disabling the form blocks further clicks and input while the dispatcher prints.
        Me.Enabled = False
        ' Only for this one manufacturer code is an audit call made, with the current time, before
        ' the report is printed.
        If oaConfig.CodFabricante = "DP_VMAX_VE" Then
            SpoolerQueries.spPostAuditIF(Now)
        End If
        ' Uses the same settings object that produced the displayed data, so the printout matches
        ' the form.
        App.PrinterDispatcher.PrintXReport(oaConfig)
        ' Re-enabled only after the print call returns normally.
        Me.Enabled = True
    End Sub
End Class
