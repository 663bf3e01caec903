' Adapts the configuration panel to several setups and lets the user preview an electronic invoice
' or credit note. Each layout routine fills a run of masked fields by index, starting at 0, from
' embedded strings and then disables the invoice and credit fields. A change of graphic
' representation looks up the last processed transaction of each document type and keeps it in two
' form fields; a test button for a type shows only when that transaction has a document number.
' Clicking a test button fetches the transaction again, wraps it with the form configuration and
' passes it to OpenTransactionDocument, which renders a report file and opens it.
Imports System.IO
Imports App
Imports CydeTra

Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Fills field indices 0 to 7, one SetMaskedFieldPrompt call each. Index 1 is the only call
    ''' with True as the last argument. Indices above 7 are not touched here, so whatever set them
    ''' earlier keeps its state.
    ''' </summary>
    Private Sub LoadFiscalConfigLayout()
        Call SetMaskedFieldPrompt(0, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(369197), False)
        Call SetMaskedFieldPrompt(1, EmbeddedStrings.ReadString(368148), EmbeddedStrings.ReadString(362710), True)

        Call SetMaskedFieldPrompt(2, EmbeddedStrings.ReadString(372516), EmbeddedStrings.ReadString(372535), False)
        Call SetMaskedFieldPrompt(3, EmbeddedStrings.ReadString(372462), EmbeddedStrings.ReadString(372475), False)
        Call SetMaskedFieldPrompt(4, EmbeddedStrings.ReadString(372568), EmbeddedStrings.ReadString(372587), False)
        Call SetMaskedFieldPrompt(5, EmbeddedStrings.ReadString(367564), EmbeddedStrings.ReadString(371785), False)
        Call SetMaskedFieldPrompt(6, EmbeddedStrings.ReadString(336641), EmbeddedStrings.ReadString(372685), False)
        Call SetMaskedFieldPrompt(7, EmbeddedStrings.ReadString(372746), EmbeddedStrings.ReadString(372765), False)

        ' Every layout routine ends with this call, after all its fields are set.
        Call DisableInvoiceAndCreditFields()
    End Sub

    ''' <summary>
    ''' Uses indices 0 to 6 and shares the strings for indices 2 to 4 and 6 with the fiscal layout.
    ''' Index 5 differs only in its third argument, 8949 instead of 371785. No call here passes
    ''' True.
    ''' </summary>
    Private Sub LoadSpoolerLayout()
        Call SetMaskedFieldPrompt(0, EmbeddedStrings.ReadString(372888), EmbeddedStrings.ReadString(372888), False)
        Call SetMaskedFieldPrompt(1, EmbeddedStrings.ReadString(372901), EmbeddedStrings.ReadString(372916), False)

        Call SetMaskedFieldPrompt(2, EmbeddedStrings.ReadString(372516), EmbeddedStrings.ReadString(372535), False)
        Call SetMaskedFieldPrompt(3, EmbeddedStrings.ReadString(372462), EmbeddedStrings.ReadString(372475), False)
        Call SetMaskedFieldPrompt(4, EmbeddedStrings.ReadString(372568), EmbeddedStrings.ReadString(372587), False)
        Call SetMaskedFieldPrompt(5, EmbeddedStrings.ReadString(367564), EmbeddedStrings.ReadString(8949), False)
        Call SetMaskedFieldPrompt(6, EmbeddedStrings.ReadString(336641), EmbeddedStrings.ReadString(372685), False)

        Call DisableInvoiceAndCreditFields()
    End Sub

    ''' <summary>
    ''' Fills indices 0 to 11. Indices 3 to 8 share one third string (373085) and differ only in the
    ''' second. The station layout reuses the same second strings at different positions, so string
    ''' 373062 sits at index 3 here and at index 8 there.
    ''' </summary>
    Private Sub LoadPrinterLayout()
        Call SetMaskedFieldPrompt(0, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(369197), False)
        Call SetMaskedFieldPrompt(1, EmbeddedStrings.ReadString(369418), EmbeddedStrings.ReadString(362710), True)

        Call SetMaskedFieldPrompt(2, EmbeddedStrings.ReadString(371189), EmbeddedStrings.ReadString(372941), False)
        Call SetMaskedFieldPrompt(3, EmbeddedStrings.ReadString(373062), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(4, EmbeddedStrings.ReadString(373144), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(5, EmbeddedStrings.ReadString(373167), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(6, EmbeddedStrings.ReadString(373190), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(7, EmbeddedStrings.ReadString(373213), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(8, EmbeddedStrings.ReadString(373236), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(9, EmbeddedStrings.ReadString(111524), EmbeddedStrings.ReadString(373259), False)
        Call SetMaskedFieldPrompt(10, EmbeddedStrings.ReadString(373376), EmbeddedStrings.ReadString(373387), False)
        Call SetMaskedFieldPrompt(11, EmbeddedStrings.ReadString(373462), EmbeddedStrings.ReadString(373481), False)

        ' Hidden in both the printer and station layouts; the other layouts leave its visibility
        ' unchanged.
        dgEstaciones.Visible = False
        Call DisableInvoiceAndCreditFields()
    End Sub

    ''' <summary>
    ''' Fills indices 0 to 12, the longest run of any layout. Indices 8 to 12 repeat the printer
    ''' layout's indices 3 to 7 shifted by five.
    ''' </summary>
    Private Sub LoadStationLayout()
        Call SetMaskedFieldPrompt(0, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(369197), False)
        Call SetMaskedFieldPrompt(1, EmbeddedStrings.ReadString(369418), EmbeddedStrings.ReadString(362710), True)

        Call SetMaskedFieldPrompt(2, EmbeddedStrings.ReadString(373376), EmbeddedStrings.ReadString(373570), False)
        Call SetMaskedFieldPrompt(3, EmbeddedStrings.ReadString(367564), EmbeddedStrings.ReadString(373623), False)
        Call SetMaskedFieldPrompt(4, EmbeddedStrings.ReadString(371189), EmbeddedStrings.ReadString(373704), False)
        Call SetMaskedFieldPrompt(5, EmbeddedStrings.ReadString(111524), EmbeddedStrings.ReadString(373259), False)
        Call SetMaskedFieldPrompt(6, EmbeddedStrings.ReadString(345363), EmbeddedStrings.ReadString(373739), False)
        Call SetMaskedFieldPrompt(7, EmbeddedStrings.ReadString(373834), EmbeddedStrings.ReadString(373851), False)
        Call SetMaskedFieldPrompt(8, EmbeddedStrings.ReadString(373062), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(9, EmbeddedStrings.ReadString(373144), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(10, EmbeddedStrings.ReadString(373167), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(11, EmbeddedStrings.ReadString(373190), EmbeddedStrings.ReadString(373085), False)
        Call SetMaskedFieldPrompt(12, EmbeddedStrings.ReadString(373213), EmbeddedStrings.ReadString(373085), False)

        dgEstaciones.Visible = False
        Call DisableInvoiceAndCreditFields()
    End Sub

    ''' <summary>
    ''' Fills indices 0 to 3 only. For the first three, the second and third arguments are the same
    ''' string.
    ''' </summary>
    Private Sub LoadMinimalLayout()
        Call SetMaskedFieldPrompt(0, EmbeddedStrings.ReadString(372901), EmbeddedStrings.ReadString(372901), False)
        Call SetMaskedFieldPrompt(1, EmbeddedStrings.ReadString(373898), EmbeddedStrings.ReadString(373898), False)
        Call SetMaskedFieldPrompt(2, EmbeddedStrings.ReadString(373911), EmbeddedStrings.ReadString(373911), False)
        Call SetMaskedFieldPrompt(3, EmbeddedStrings.ReadString(367564), EmbeddedStrings.ReadString(8949), False)
        Call DisableInvoiceAndCreditFields()
    End Sub

    ''' <summary>
    ''' Fills indices 0 to 9. Index 1 gets True, as in the fiscal layout, but with a different third
    ''' string (371032).
    ''' </summary>
    Private Sub LoadCreditLayout()
        Call SetMaskedFieldPrompt(0, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(371758), False)
        Call SetMaskedFieldPrompt(1, EmbeddedStrings.ReadString(368148), EmbeddedStrings.ReadString(371032), True)

        Call SetMaskedFieldPrompt(2, EmbeddedStrings.ReadString(373926), EmbeddedStrings.ReadString(373926), False)
        Call SetMaskedFieldPrompt(3, EmbeddedStrings.ReadString(372462), EmbeddedStrings.ReadString(372462), False)
        Call SetMaskedFieldPrompt(4, EmbeddedStrings.ReadString(372568), EmbeddedStrings.ReadString(372568), False)
        Call SetMaskedFieldPrompt(5, EmbeddedStrings.ReadString(367564), EmbeddedStrings.ReadString(8949), False)
        Call SetMaskedFieldPrompt(6, EmbeddedStrings.ReadString(373933), EmbeddedStrings.ReadString(373956), False)
        Call SetMaskedFieldPrompt(7, EmbeddedStrings.ReadString(374009), EmbeddedStrings.ReadString(374028), False)
        Call SetMaskedFieldPrompt(8, EmbeddedStrings.ReadString(336641), EmbeddedStrings.ReadString(336641), False)
        Call SetMaskedFieldPrompt(9, EmbeddedStrings.ReadString(336598), EmbeddedStrings.ReadString(336598), False)

        Call DisableInvoiceAndCreditFields()
    End Sub

    ''' <summary>
    ''' Two local flags drive every assignment: False hides the fiscal credential, adjustment and
    ''' numbering controls, and True shows both test buttons. To reverse the behaviour, change the
    ''' flags rather than each line.
    ''' </summary>
    Private Sub HideFiscalControls()
        Dim VisibleImpresoraFiscal As Boolean = False
        Dim VisibleProbar As Boolean = True

        ' If this assignment changes the selection, the SelectedIndexChanged handler
        ' RefreshTestButtons runs. The two final lines of this method then override the button
        ' visibility that handler computed.
        cbRepresentacionGrafica.SelectedValue = EmbeddedStrings.ReadString(209751)
        ckNoNotificarError.Visible = VisibleImpresoraFiscal
        ' This control is disabled, not hidden, so it stays on screen.
        ckFacElecTesteo.Enabled = VisibleImpresoraFiscal

        lbCredencial0.Visible = VisibleImpresoraFiscal
        txCredencial0.Visible = VisibleImpresoraFiscal

        lbCredencial1.Visible = VisibleImpresoraFiscal
        txCredencial1.Visible = VisibleImpresoraFiscal

        txCredencial2.Visible = VisibleImpresoraFiscal
        txCredencial3.Visible = VisibleImpresoraFiscal
        txCredencial4.Visible = VisibleImpresoraFiscal
        txCredencial5.Visible = VisibleImpresoraFiscal
        txCredencial6.Visible = VisibleImpresoraFiscal

        ckAjustarTransaccion.Visible = VisibleImpresoraFiscal
        ckDetenerEnvioTransPendientes.Visible = VisibleImpresoraFiscal

        'Documento Equivalenciente Electronico
        lbFEFactura.Visible = VisibleImpresoraFiscal
        lbFENCredito.Visible = VisibleImpresoraFiscal
        lbPrefijo.Visible = VisibleImpresoraFiscal
        txFacturaPrefijo.Visible = VisibleImpresoraFiscal
        txNCreditoPrefijo.Visible = VisibleImpresoraFiscal
        lbInicial.Visible = VisibleImpresoraFiscal
        iiFacturaDesde.Visible = VisibleImpresoraFiscal
        iiNCreditoDesde.Visible = VisibleImpresoraFiscal
        lbProxima.Visible = VisibleImpresoraFiscal
        iiFacturaProxima.Visible = VisibleImpresoraFiscal
        iiNCreditoProxima.Visible = VisibleImpresoraFiscal
        lbFinal.Visible = VisibleImpresoraFiscal
        iiFacturaHasta.Visible = VisibleImpresoraFiscal
        iiNCreditoHasta.Visible = VisibleImpresoraFiscal

        btProbarFactura.Visible = VisibleProbar
        btProbarNCredito.Visible = VisibleProbar
    End Sub

    Private Sub PlaceholderInit()

    End Sub

    Private Sub HandleEmptyEvent(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Runs on every selection change. It refreshes both cached transactions before deciding button
    ''' visibility, so the buttons reflect the latest processed documents.
    ''' </summary>
    Private Sub RefreshTestButtons(sender As Object, e As EventArgs) Handles cbRepresentacionGrafica.SelectedIndexChanged
        ' The selected value is compared with an embedded string; only a match counts as the
        ' representation that enables testing.
        Dim esPHP As Boolean = If(cbRepresentacionGrafica.SelectedValue = EmbeddedStrings.ReadString(209771), True, False)

        ' Code 30950 is the document type behind the invoice button and 30953 the one behind the
        ' credit-note button. The same codes are used in the click handlers and in
        ' OpenTransactionDocument.
        _lastProcessedTransaction = SpoolerQueries.getUltTransaccionProcesada(EmbeddedStrings.ReadString(30950))
        _currentProcessedTransaction = SpoolerQueries.getUltTransaccionProcesada(EmbeddedStrings.ReadString(30953))

        ' And does not short-circuit, so NumeroD.Length is read even when esPHP is False. Both
        ' query results must therefore carry a non-Nothing NumeroD. An empty number hides the
        ' button.
        btProbarFactura.Visible = esPHP And _lastProcessedTransaction.NumeroD.Length > 0
        btProbarNCredito.Visible = esPHP And _currentProcessedTransaction.NumeroD.Length > 0

        If esPHP Then
            ' Report ids 101 and 151 feed the invoice and credit-note captions; both captions use
            ' the same format template with the report text as argument 0.
            Dim sRpt As String = SpoolerQueries.getRpt(101)
            btProbarFactura.Text = String.Format(EmbeddedStrings.ReadString(374067), sRpt)

            Dim sRpt2 As String = SpoolerQueries.getRpt(151)
            btProbarNCredito.Text = String.Format(EmbeddedStrings.ReadString(374067), sRpt2)
        End If
    End Sub

    Private Sub TestInvoiceClick(sender As Object, e As EventArgs) Handles btProbarFactura.Click

        ' Uses the SINIF query rather than the one in RefreshTestButtons and overwrites the cached
        ' field. The preview can therefore use a different transaction from the one that made the
        ' button visible.
        _lastProcessedTransaction = SpoolerQueries.getUltTransaccionProcesadaSINIF(EmbeddedStrings.ReadString(30950))

        Dim TransERP As New cTransERP With {
            .TipoFac = EmbeddedStrings.ReadString(30950),
            .NumeroD = _lastProcessedTransaction.NumeroD,
            .NroUnico = _lastProcessedTransaction.NroUnico
        }

        ' The form's current _config goes with the transaction, so the preview uses the settings
        ' as they are in memory now.
        Dim oFEDom As New cCydeTra With {.oConfig = _config, .oTransERP = TransERP}
        OpenTransactionDocument(oFEDom)
    End Sub

    Private Sub TestCreditNoteClick(sender As Object, e As EventArgs) Handles btProbarNCredito.Click

        ' Mirrors TestInvoiceClick with document type 30953 and the other cached field.
        _currentProcessedTransaction = SpoolerQueries.getUltTransaccionProcesadaSINIF(EmbeddedStrings.ReadString(30953))

        Dim TransERP As New cTransERP With {
            .TipoFac = EmbeddedStrings.ReadString(30953),
            .NumeroD = _currentProcessedTransaction.NumeroD,
            .NroUnico = _currentProcessedTransaction.NroUnico
        }

        Dim oFEDom As New cCydeTra With {.oConfig = _config, .oTransERP = TransERP}
        OpenTransactionDocument(oFEDom)
    End Sub

    ''' <summary>
    ''' The output path comes from a format template: argument 0 is the startup folder, 1 is a
    ''' document-type label and 2 is the document number.
    ''' </summary>
    Private Sub OpenTransactionDocument(oFEDom As cCydeTra)
        Dim TransERP As cTransERP = oFEDom.oTransERP

        Dim sNomTemp As String = EmbeddedStrings.ReadString(374090)
        Dim RutaApp As String = Application.StartupPath
        ' Only type 30950 gets the first label. A credit note, or any other type, gets the second.
        Dim TipoDoc As String = If(TransERP.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(111326), EmbeddedStrings.ReadString(307039))
        Dim VarName As String = String.Format(sNomTemp, RutaApp, TipoDoc, TransERP.NumeroD)

        ' Whether the preview opens or an error shows depends on whether the file exists
        ' afterwards, not on this return value. A file left from an earlier run with the same name
        ' would still be opened.
        Dim OK As Boolean = ReportPrinter.PrintReport(oFEDom, VarName)

        If File.Exists(VarName) Then
            ' Starts the file through the shell, so it opens in the program associated with its
            ' extension.
            System.Diagnostics.Process.Start(VarName)
        Else
            ' The message includes the expected path. Its title is built from the program name and
            ' FiscalGlobals.LastResponse, so the last response text appears in the title.
            Dim iRes As MsgBoxResult = MsgBox(String.Format(EmbeddedStrings.ReadString(374139), VarName), vbOKOnly, String.Format(EmbeddedStrings.ReadString(10022), ProgramSettings.ProgramInfo.sNombre, FiscalGlobals.LastResponse))
        End If
    End Sub

    ''' <summary>
    ''' Runs only when either prefix text changes, so changing the fiscal provider or _config.Save
    ''' alone does not update the button. All four conditions must hold: the provider is one of two
    ''' values, the invoice prefix matches one value, the credit prefix matches one of two, and Save
    ''' is True.
    ''' </summary>
    Private Sub UpdateCreateTestsVisibility(sender As Object, e As EventArgs) Handles txFacturaPrefijo.TextChanged, txNCreditoPrefijo.TextChanged
        btCrearPruebas.Visible = (cbProveedorFiscal.SelectedValue = EmbeddedStrings.ReadString(214145) Or cbProveedorFiscal.SelectedValue = EmbeddedStrings.ReadString(214270)) _
            And (txFacturaPrefijo.Text = EmbeddedStrings.ReadString(374198)) _
            And (txNCreditoPrefijo.Text = EmbeddedStrings.ReadString(374207) Or txNCreditoPrefijo.Text = EmbeddedStrings.ReadString(150106)) _
            And _config.Save
    End Sub

End Class
