' Sets up the credential panel and the invoice and credit-note numbering fields for the value
' chosen in cbProveedorFiscal. ApplyProviderSettings first calls ResetCredentialFields to restore
' a common baseline. It then hands off to exactly one layout routine for the matching value, and
' finally makes sure a Windows printer is selected. The layout routines call SetMaskedFieldPrompt
' for numbered slots counting up from 0, and some of them then lock the numbering fields. The
' reset must come first because the layout routines only switch controls off or relabel them, and
' never turn them back on.
Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Runs reset, then one layout, then the printer default, in that order. Without the reset,
    ''' fields locked by a layout such as I, J or K would stay locked after switching to a value
    ''' whose layout leaves them alone.
    ''' </summary>
    Private Sub ApplyProviderSettings()

        ResetCredentialFields()

        ' SelectedValue is compared with strings read at run time, and only the first matching
        ' Case runs. If nothing matches, the form keeps just the baseline left by
        ' ResetCredentialFields.
        Select Case cbProveedorFiscal.SelectedValue

            Case App.EmbeddedStrings.ReadString(214145)
                ConfigureLayoutA()

            Case App.EmbeddedStrings.ReadString(214160)
                ConfigureLayoutB()

            Case App.EmbeddedStrings.ReadString(214192)
                ConfigureLayoutC()

            Case App.EmbeddedStrings.ReadString(214236)
                ConfigureLayoutD()

            Case App.EmbeddedStrings.ReadString(214270)
                ConfigureLayoutE()

            Case App.EmbeddedStrings.ReadString(214770)
                PlaceholderInit()

            Case App.EmbeddedStrings.ReadString(370940)
                ConfigureLayoutF()

            Case App.EmbeddedStrings.ReadString(214779)
                ConfigureLayoutG()

            Case App.EmbeddedStrings.ReadString(214798)
                ConfigureLayoutH()

            ' Two different values share the same layout routine.
            Case App.EmbeddedStrings.ReadString(214337), App.EmbeddedStrings.ReadString(214405)
                ConfigureLayoutI()

            Case App.EmbeddedStrings.ReadString(214577)
                ConfigureLayoutJ()

            Case App.EmbeddedStrings.ReadString(214547)
                ConfigureLayoutK()

            Case App.EmbeddedStrings.ReadString(214617)
                LoadFiscalConfigLayout()

            Case App.EmbeddedStrings.ReadString(214651)
                LoadSpoolerLayout()

            Case App.EmbeddedStrings.ReadString(213962)
                LoadPrinterLayout()

            Case App.EmbeddedStrings.ReadString(214036)
                LoadStationLayout()

            Case App.EmbeddedStrings.ReadString(214495)
                LoadMinimalLayout()

            Case App.EmbeddedStrings.ReadString(214698)
                LoadCreditLayout()

            Case App.EmbeddedStrings.ReadString(13294)
                ' This value hides the fiscal controls instead of setting credential slots.
                HideFiscalControls()

        End Select

        ' SelectedIndex -1 means nothing is selected, so the first entry becomes the default.
        ' Setting index 0 needs the list to hold at least one item, because 0 is out of range on
        ' an empty list.
        If cbImpresoraWindows.SelectedIndex = -1 Then
            cbImpresoraWindows.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns the panel to a neutral state. All ten numbering controls and credential slot 0 are
    ''' enabled, label/text-box slots 1 to 14 are hidden, and the credit-note label text is
    ''' restored. Slot 0 is only enabled here, never hidden.
    ''' </summary>
    Private Sub ResetCredentialFields()

        lbFEFactura.Enabled = True
        txFacturaPrefijo.Enabled = True
        iiFacturaDesde.Enabled = True
        iiFacturaProxima.Enabled = True
        iiFacturaHasta.Enabled = True

        lbFENCredito.Enabled = True
        txNCreditoPrefijo.Enabled = True
        iiNCreditoDesde.Enabled = True
        iiNCreditoProxima.Enabled = True
        iiNCreditoHasta.Enabled = True

        txCredencial0.Enabled = True

        ' The loop counter starts at 1 because slot 0 keeps its visibility.
        Dim i As Integer = 1

        Do


            ' Control names are a fixed prefix joined with the counter, for example prefix & 3 for
            ' slot 3. The string indexer gives Nothing when no control has that name, and TryCast
            ' gives Nothing on a type mismatch, so missing slots are simply skipped.
            Dim LabelProcesar = TryCast(PanelCredenciales.Controls(App.EmbeddedStrings.ReadString(370955) & i), DevComponents.DotNetBar.LabelX)
            Dim TextProcesar = TryCast(PanelCredenciales.Controls(App.EmbeddedStrings.ReadString(370980) & i), DevComponents.DotNetBar.Controls.TextBoxX)

            If Not LabelProcesar Is Nothing Then
                LabelProcesar.Visible = False
            End If


            If Not TextProcesar Is Nothing Then

                ' Text boxes are disabled as well as hidden, while the labels are only hidden.
                TextProcesar.Enabled = False
                TextProcesar.Visible = False

            End If

            i += 1

        Loop While i <= 14


        ' Layouts G and H overwrite this label, so it must be set back on every reset.
        lbFENCredito.Text = App.EmbeddedStrings.ReadString(367990)


    End Sub

    ''' <summary>
    ''' Locks both numbering groups, labels included. Layouts I, J and K call this after setting
    ''' their slots.
    ''' </summary>
    Private Sub DisableInvoiceAndCreditFields()
        lbFEFactura.Enabled = False
        txFacturaPrefijo.Enabled = False
        iiFacturaDesde.Enabled = False
        iiFacturaProxima.Enabled = False
        iiFacturaHasta.Enabled = False

        lbFENCredito.Enabled = False
        txNCreditoPrefijo.Enabled = False
        iiNCreditoDesde.Enabled = False
        iiNCreditoProxima.Enabled = False
        iiNCreditoHasta.Enabled = False
    End Sub

    ''' <summary>
    ''' Uses slots 0 to 2, with the last argument True only for slot 1.
    ''' </summary>
    Private Sub ConfigureLayoutA()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(137656), App.EmbeddedStrings.ReadString(371005), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(371032), True)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(276054), App.EmbeddedStrings.ReadString(371061), False)
    End Sub

    ''' <summary>
    ''' Slot 1 gets the same string for both text arguments.
    ''' </summary>
    Private Sub ConfigureLayoutB()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(137656), App.EmbeddedStrings.ReadString(110932), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(371168), App.EmbeddedStrings.ReadString(371168), False)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(371189), App.EmbeddedStrings.ReadString(371202), False)
    End Sub

    ''' <summary>
    ''' Uses four slots, 0 to 3. Slots 0 and 2 each pass one string twice.
    ''' </summary>
    Private Sub ConfigureLayoutC()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(110932), App.EmbeddedStrings.ReadString(110932), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(276054), App.EmbeddedStrings.ReadString(371061), False)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(371168), App.EmbeddedStrings.ReadString(371168), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(371321), App.EmbeddedStrings.ReadString(371340), False)

    End Sub

    ''' <summary>
    ''' The True flag is again on slot 1, which several layouts repeat.
    ''' </summary>
    Private Sub ConfigureLayoutD()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(371425), App.EmbeddedStrings.ReadString(371425), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(368148), True)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(371442), App.EmbeddedStrings.ReadString(371457), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(371168), App.EmbeddedStrings.ReadString(371528), False)
    End Sub

    ''' <summary>
    ''' Same first two strings as D, but slot 1 gets False and slots 2 and 3 differ.
    ''' </summary>
    Private Sub ConfigureLayoutE()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(371425), App.EmbeddedStrings.ReadString(371425), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(368148), False)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(110932), App.EmbeddedStrings.ReadString(110932), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(367075), App.EmbeddedStrings.ReadString(367125), False)

    End Sub

    ''' <summary>
    ''' Uses only slots 0 and 1, so every slot from 2 to 14 stays hidden from the reset.
    ''' </summary>
    Private Sub ConfigureLayoutF()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(371569), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(362710), True)

    End Sub

    ''' <summary>
    ''' Same slots as F, then limits the numbering fields and relabels the credit-note label.
    ''' </summary>
    Private Sub ConfigureLayoutG()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(371569), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(362710), True)

        ' Only the two Proxima inputs stay editable. Prefix, Desde and Hasta are locked for both
        ' documents, and the labels stay enabled from the reset.
        txFacturaPrefijo.Enabled = False
        iiFacturaDesde.Enabled = False
        iiFacturaProxima.Enabled = True
        iiFacturaHasta.Enabled = False

        txNCreditoPrefijo.Enabled = False
        iiNCreditoDesde.Enabled = False
        iiNCreditoProxima.Enabled = True
        iiNCreditoHasta.Enabled = False

        ' This override is undone only by the next ResetCredentialFields call.
        lbFENCredito.Text = App.EmbeddedStrings.ReadString(371604)

    End Sub

    ''' <summary>
    ''' Starts like G but also fills slots 2 to 6, then applies the same numbering limits and label
    ''' text as G.
    ''' </summary>
    Private Sub ConfigureLayoutH()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(371569), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(362710), True)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(371617), App.EmbeddedStrings.ReadString(371634), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(371665), App.EmbeddedStrings.ReadString(371694), False)
        ' Slot 4 reuses the first string of slot 0 and pairs it with a different second string.
        SetMaskedFieldPrompt(4, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(369275), False)
        SetMaskedFieldPrompt(5, App.EmbeddedStrings.ReadString(369418), App.EmbeddedStrings.ReadString(369362), False)
        SetMaskedFieldPrompt(6, App.EmbeddedStrings.ReadString(371741), App.EmbeddedStrings.ReadString(368796), False)

        txFacturaPrefijo.Enabled = False
        iiFacturaDesde.Enabled = False
        iiFacturaProxima.Enabled = True
        iiFacturaHasta.Enabled = False

        txNCreditoPrefijo.Enabled = False
        iiNCreditoDesde.Enabled = False
        iiNCreditoProxima.Enabled = True
        iiNCreditoHasta.Enabled = False

        lbFENCredito.Text = App.EmbeddedStrings.ReadString(371604)
    End Sub

    ''' <summary>
    ''' Fills nine slots, 0 to 8. Slots 4 to 7 share the same second string.
    ''' </summary>
    Private Sub ConfigureLayoutI()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(371758), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(371032), True)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(367564), App.EmbeddedStrings.ReadString(371785), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(371900), App.EmbeddedStrings.ReadString(371915), False)
        SetMaskedFieldPrompt(4, App.EmbeddedStrings.ReadString(372028), App.EmbeddedStrings.ReadString(372041), False)
        SetMaskedFieldPrompt(5, App.EmbeddedStrings.ReadString(372152), App.EmbeddedStrings.ReadString(372041), False)
        SetMaskedFieldPrompt(6, App.EmbeddedStrings.ReadString(372165), App.EmbeddedStrings.ReadString(372041), False)
        SetMaskedFieldPrompt(7, App.EmbeddedStrings.ReadString(372178), App.EmbeddedStrings.ReadString(372041), False)
        SetMaskedFieldPrompt(8, App.EmbeddedStrings.ReadString(372191), App.EmbeddedStrings.ReadString(372218), False)

        ' Called last, after the slots are set, so every numbering field ends up disabled for this
        ' layout.
        DisableInvoiceAndCreditFields()

    End Sub

    Private Sub ConfigureLayoutJ()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(371758), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(371032), True)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(372356), App.EmbeddedStrings.ReadString(372363), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(367564), App.EmbeddedStrings.ReadString(367564), False)

        DisableInvoiceAndCreditFields()

    End Sub

    ''' <summary>
    ''' Uses ten slots, 0 to 9, the most of any layout here, which still fits within the 14 slots
    ''' the reset covers.
    ''' </summary>
    Private Sub ConfigureLayoutK()

        SetMaskedFieldPrompt(0, App.EmbeddedStrings.ReadString(369197), App.EmbeddedStrings.ReadString(369197), False)
        SetMaskedFieldPrompt(1, App.EmbeddedStrings.ReadString(368148), App.EmbeddedStrings.ReadString(362710), False)
        SetMaskedFieldPrompt(2, App.EmbeddedStrings.ReadString(281938), App.EmbeddedStrings.ReadString(281938), False)
        SetMaskedFieldPrompt(3, App.EmbeddedStrings.ReadString(372398), App.EmbeddedStrings.ReadString(372421), False)
        SetMaskedFieldPrompt(4, App.EmbeddedStrings.ReadString(372462), App.EmbeddedStrings.ReadString(372475), False)
        SetMaskedFieldPrompt(5, App.EmbeddedStrings.ReadString(372516), App.EmbeddedStrings.ReadString(372535), False)
        SetMaskedFieldPrompt(6, App.EmbeddedStrings.ReadString(367564), App.EmbeddedStrings.ReadString(8949), False)
        SetMaskedFieldPrompt(7, App.EmbeddedStrings.ReadString(372568), App.EmbeddedStrings.ReadString(372587), False)
        SetMaskedFieldPrompt(8, App.EmbeddedStrings.ReadString(371189), App.EmbeddedStrings.ReadString(372628), False)
        SetMaskedFieldPrompt(9, App.EmbeddedStrings.ReadString(336641), App.EmbeddedStrings.ReadString(372685), False)

        DisableInvoiceAndCreditFields()
    End Sub

End Class
