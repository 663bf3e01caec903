''' <summary>
''' Maintains client records for the configured country. Load picks the country's data-access
''' module, fills the client grid (filtered by sCodClie when a caller sets it), relabels the address
''' levels and binds the catalog combos. Three BindingSources share state: bsClientesCR feeds the
''' grid, and selecting a row points bsClientesCol at the chosen client and, for COL, bsClientes at
''' its fiscal detail. The edit controls stay bound to those two sources, so saving sends whatever
''' object bsClientesCol holds at that moment. The state, city and municipality combos cascade
''' through their SelectedIndexChanged handlers.
''' </summary>
Public Class FrmClientes
    ''' <summary>
    ''' Replaced in Load with the stored configuration; CodPais in it selects the branch in every
    ''' handler.
    ''' </summary>
    Dim oConfig As New CydeTra.cConfig
    Dim bsClientesCol As New BindingSource
    Dim bsClientes As New BindingSource
    Dim bsClientesCR As New BindingSource
    ''' <summary>
    ''' Set by the caller before showing the form; the empty default makes Load fetch without a code
    ''' filter and makes Shown skip prefilling the search box.
    ''' </summary>
    Public sCodClie As String = ""
    Private Sub FrmClientes_Load(sender As Object, e As EventArgs) Handles Me.Load
        oConfig = App.ConfigStore.LoadConfig()

        Dim lClientes As New List(Of CydeTra.cClient)
        cbTipoCli.Visible = False
        lbMunicipio.Visible = False
        cbMunicipio.Visible = False
        lbEmailFEL.Visible = False
        txEmailFEL.Visible = False
        ' Only COL, CR and PAN load anything; any other code leaves lClientes empty, so the grid
        ' shows no rows. For CR the address levels read Provincia/Canton/Distrito, and for PAN
        ' they read Provincia/Distrito/Corregimiento, while the COL fiscal controls are hidden.
        Select Case oConfig.CodPais
            Case "COL"
                lClientes = ADCOL.getSaclieCols(Me.sCodClie)
                Me.lbTipoClie.Text = "Tipo de Documento"

            Case "CR"
                lClientes = CostaRicaDataAccess.getSACLIEcr(Me.sCodClie)
                Me.lbTipoClie.Text = "Tipo de Cliente"
                cbTipoCli.Visible = True
                Me.lbEstados.Text = "Provincia"
                Me.lbCiudad.Text = "Canton"
                lbMunicipio.Visible = True
                Me.lbMunicipio.Text = "Distrito"
                cbTipIdentificacion.Visible = False
                cbMunicipio.Visible = True
                iiDigitoVerificador.Visible = False
                lbRegimen.Visible = False
                cbRegimen.Visible = False
                cbResponsabilidades.Visible = False
                lbResponsabilidades.Visible = False
                cbActEconomica.Visible = False
                lbActEconomica.Visible = False

            Case "PAN"
                lClientes = ADpan.getSACLIEPan(Me.sCodClie)
                Me.lbTipoClie.Text = "Tipo de Cliente"
                cbTipoCli.Visible = True
                Me.lbEstados.Text = "Provincia"
                Me.lbCiudad.Text = "Distrito"
                lbMunicipio.Visible = True
                Me.lbMunicipio.Text = "Corregimiento"
                cbTipIdentificacion.Visible = False
                cbMunicipio.Visible = True
                iiDigitoVerificador.Visible = False
                lbRegimen.Visible = False
                cbRegimen.Visible = False
                cbResponsabilidades.Visible = False
                lbResponsabilidades.Visible = False
                cbActEconomica.Visible = False
                lbActEconomica.Visible = False
                lbEmailFEL.Visible = True
                txEmailFEL.Visible = True
        End Select
        ' The grid is driven only by this source, so later searches just swap its DataSource.
        bsClientesCR.DataSource = lClientes
        Call App.GridHelpers.BindNarrowGrid(dgvClientes, bsClientesCR)

        ' Each combo gets ValueMember and DisplayMember before DataSource so the list binds with
        ' the right columns. Assigning cbEstados.DataSource raises its SelectedIndexChanged, which
        ' loads the cities and then the municipalities in turn.
        With cbTipIdentificacion
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DataSource = CatalogColumns.getColTipIdentificacion()
        End With

        With cbTipoCli
            .ValueMember = "i"
            .DisplayMember = "s"
            .DataSource = FiscalCatalog.getLClientesTipo
        End With
        With cbTipoID3
            .ValueMember = "i"
            .DisplayMember = "s"
            .DataSource = FiscalCatalog.getClientesTipoID3
        End With
        With cbEstados
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DataSource = GeoDataAccess.getEstados(oConfig.CodPais)
        End With
        With cbRegimen
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DataSource = CatalogColumns.getColRegimen()
        End With
        With cbResponsabilidades
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DropDownColumns = "descrip"
            .DropDownColumnsHeaders = $"<b></b>"
            .DataSource = CatalogColumns.getColResponsabilidades
        End With
        With cbActEconomica
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DropDownColumns = "descrip"
            .DropDownColumnsHeaders = $"<b></b>"
            .DataSource = CatalogColumns.getColActEconomica()
        End With

        ' Blank objects give every binding a valid source before any row is selected.
        bsClientesCol.DataSource = New CydeTra.cClient
        bsClientes.DataSource = New CydeTra.cClientInfoCol
        ' Adding a second binding to the same control property throws, so the whole set is added
        ' only while the first label has none.
        If lbCodClie.DataBindings.Count = 0 Then
            lbCodClie.DataBindings.Add("Text", bsClientesCol, "CodClie")
            lbDescrip.DataBindings.Add("Text", bsClientesCol, "Descrip")
            cbTipIdentificacion.DataBindings.Add("SelectedValue", bsClientes, "TipoIdentificacion")
            cbTipoCli.DataBindings.Add("SelectedValue", bsClientesCol, "TipoCli")
            cbTipoID3.DataBindings.Add("SelectedValue", bsClientesCol, "TipoID3")
            txID3.DataBindings.Add("Text", bsClientesCol, "ID3")
            txDirec1.DataBindings.Add("Text", bsClientesCol, "Direc1")
            txDirec2.DataBindings.Add("Text", bsClientesCol, "Direc2")
            iiDigitoVerificador.DataBindings.Add("Value", bsClientes, "DigitoVerificador")
            cbEstados.DataBindings.Add("SelectedValue", bsClientesCol, "EstadoCod")
            cbCiudad.DataBindings.Add("SelectedValue", bsClientesCol, "CiudadCod")
            cbMunicipio.DataBindings.Add("SelectedValue", bsClientesCol, "MunicipioCod")
            txTelef.DataBindings.Add("Text", bsClientesCol, "Telef")
            txEmail.DataBindings.Add("Text", bsClientesCol, "Email")
            txZipCode.DataBindings.Add("Text", bsClientesCol, "ZipCode")
            cbRegimen.DataBindings.Add("SelectedValue", bsClientes, "RegimenFiscal")
            cbResponsabilidades.DataBindings.Add("SelectedValue", bsClientes, "ResponsabilidadesFiscales")
            cbActEconomica.DataBindings.Add("SelectedValue", bsClientes, "ActividadEconomica")
            ckMonedaReferencial.DataBindings.Add("Checked", bsClientesCol, "EsMoneda")
            txEmailFEL.DataBindings.Add("Text", bsClientesCol, "EmailFEL")
        End If
        btRetenciones.Visible = oConfig.ClietesReten
    End Sub

    Private Sub FrmClientes_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Load has already filtered the grid by this code; copying it into the search box and
        ' focusing there lets the user refine the search with Enter.
        If sCodClie.Length > 0 Then
            txBuscar.Text = sCodClie
            txBuscar.Focus()
        End If

    End Sub

    Private Sub txBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txBuscar.KeyDown
        ' Suppressing the key press stops this Enter from also producing a KeyPress for the form's
        ' Enter-to-Tab handling. Enter with an empty box does nothing, and an unmatched country
        ' code binds an empty list, clearing the grid.
        If e.KeyCode = Keys.Enter And txBuscar.Text.Length > 0 Then
            e.SuppressKeyPress = True
            e.Handled = True
            Dim lClientes As New List(Of CydeTra.cClient)
            Select Case oConfig.CodPais
                Case "COL"
                    lClientes = ADCOL.getSaclieCols(Me.txBuscar.Text)

                Case "CR"
                    lClientes = CostaRicaDataAccess.getSACLIEcr(Me.txBuscar.Text)
                Case "PAN"
                    lClientes = ADpan.getSACLIEPan(Me.txBuscar.Text)
            End Select
            bsClientesCR.DataSource = lClientes
        End If
    End Sub

    Private Sub dgvClientes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvClientes.SelectionChanged
        Try
            If dgvClientes.SelectedRows.Count > 0 Then
                ' The grid is bound to a List(Of cClient), so the selected row's item is the
                ' client object itself.
                Dim oItem As CydeTra.cClient = dgvClientes.SelectedRows(0).DataBoundItem

                Select Case oConfig.CodPais
                    Case "COL"
                        ' The COL branch fetches the fiscal detail separately and binds its
                        ' oInfoCol to the controls that use bsClientes.
                        Dim ofacCli As CydeTra.cClient = ADCOL.getSaclieColTransaccion(oItem)
                        bsClientes.DataSource = ofacCli.oInfoCol
                    Case "CR"

                End Select
                ' Every edit control bound to bsClientesCol now writes into this grid item.
                bsClientesCol.DataSource = oItem

            End If

        Catch ex As Exception
            ' Selection errors are shown to the user, and the form returns to blank objects so a
            ' later save does not write the previous client.
            Debug.Print($"Error en {ex.Message}")
            bsClientesCol.DataSource = New CydeTra.cClient
            bsClientes.DataSource = New CydeTra.cClientInfoCol
            MessageBox.Show(Me, $"Error en {ex.Message}", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' CInt on a missing selection gives 0. For example, a cleared state combo requests the cities
    ''' for state 0 instead of failing.
    ''' </summary>
    Private Sub cbEstados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbEstados.SelectedIndexChanged
        With cbCiudad
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DataSource = GeoDataAccess.getCiudades(oConfig.CodPais, CInt(cbEstados.SelectedValue))
        End With

    End Sub

    ''' <summary>
    ''' Same cascade one level down: a city change reloads the municipalities, whose
    ''' SelectedIndexChanged has no handler here.
    ''' </summary>
    Private Sub cbCiudad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCiudad.SelectedIndexChanged
        With cbMunicipio
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DataSource = GeoDataAccess.getMunicipios(oConfig.CodPais, CInt(cbCiudad.SelectedValue))
        End With
    End Sub

    ''' <summary>
    ''' The object saved is the one the edit controls are bound to: the selected grid item, or the
    ''' blank client if nothing was chosen.
    ''' </summary>
    Private Sub btActualizarCliente_Click(sender As Object, e As EventArgs) Handles btActualizarCliente.Click
        Dim ofacCli As CydeTra.cClient = bsClientesCol.DataSource

        Dim iRTran As TalteRex.cRespTran = New TalteRex.cRespTran
        Select Case oConfig.CodPais
            Case "COL"

                iRTran = ADCOL.putSaclieCol(ofacCli)
            Case "CR"
                iRTran = CostaRicaDataAccess.putSACLIEcr(ofacCli)
            Case "PAN"
                iRTran = ADpan.putSACLIEPan(ofacCli)
            ' Unsupported country codes show a toast for 4000 ms and return before any write.
            Case Else
                Dim iRtErr = DevComponents.DotNetBar.ToastNotification.Show(Me, "Cliente no actualizado: país no soportado", 4000)
                Exit Sub
        End Select

        Dim sMsg = "Cliente actualizado correctaemente"
        ' The success text is replaced by the module's error message whenever the response flags
        ' an error.
        If iRTran.EsError Then
            sMsg = iRTran.ErrorMsg
        End If
        Dim iRt = DevComponents.DotNetBar.ToastNotification.Show(Me, sMsg, 4000)


    End Sub

    ''' <summary>
    ''' Enter is consumed and sent on as Tab to move focus to the next control; Escape closes the
    ''' form.
    ''' </summary>
    Private Sub FrmClientes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    Private Sub iiDigitoVerificador_ValueChanged(sender As Object, e As EventArgs) Handles iiDigitoVerificador.ValueChanged

    End Sub

    ''' <summary>
    ''' Hands the selected client to the retention form's default instance and waits on it as a
    ''' modal dialog; with no selected row the click does nothing. The button only appears when the
    ''' configuration enables it.
    ''' </summary>
    Private Sub btRetenciones_Click(sender As Object, e As EventArgs) Handles btRetenciones.Click
        If dgvClientes.SelectedRows.Count > 0 Then
            Dim osaClieCol As CydeTra.cClient = dgvClientes.SelectedRows(0).DataBoundItem
            My.Forms.FrmColClientesRetenciones.oSaclieCol = osaClieCol
            Dim iRes As DialogResult = My.Forms.FrmColClientesRetenciones.ShowDialog
        End If
    End Sub
End Class
