' Loads the saved configuration into the settings form and fills it in a chain of steps. The
' country list decides which fiscal providers are offered. The chosen provider decides whether the
' printer controls or the electronic-invoicing controls are shown and filled. After that, branches
' are bound and the invoice and credit-note numbering is read. Load calls CargarProveedores, which
' calls ActualizarProveedorFiscal; that calls cargarImpresora or cargarFacturacionElect and then
' CorrelacionesFactElec. Every step reads or writes the shared _config, so it must be loaded
' first. Several event handlers are detached while values are set in code, so those assignments do
' not set off their side effects.
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports CydeTra
Imports App

Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    ''' <summary>
    ''' Credential controls 11 to 14 show positions 11 to 14 of the electronic-invoicing credential
    ''' list, filled by cargarFacturacionElect.
    ''' </summary>
    Friend WithEvents lbCredencial14 As LabelX
    Friend WithEvents lbCredencial13 As LabelX
    Friend WithEvents lbCredencial12 As LabelX
    Friend WithEvents lbCredencial11 As LabelX
    Friend WithEvents txCredencial14 As TextBoxX
    Friend WithEvents txCredencial13 As TextBoxX
    Friend WithEvents txCredencial12 As TextBoxX
    Friend WithEvents txCredencial11 As TextBoxX
    Friend WithEvents llbGetManual As LinkLabel

    Private Sub FrmPanelConfiguracion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Resources2.Icon
        Try
            ' The two checkboxes are set from the loaded file before the check below, so they keep
            ' the loaded values even when _config is then replaced.
            _config = ConfigStore.LoadConfig()
            ckNoNotificarError.Checked = _config.NoNotificarError
            ckMontoVerdadero.Checked = _config.MontoVerdadero

            ' VB's Or evaluates both sides. If either CodEsta or Puerto is missing, the
            ' configuration counts as not set up and is replaced by a new cConfig holding one
            ' station code; every other loaded value is dropped.
            If (IsNothing(_config.CodEsta) Or (IsNothing(_config.Puerto))) Then

                _config = New cConfig
                Dim lCodEsta As New List(Of String)
                lCodEsta.Add(EmbeddedStrings.ReadString(370859))
                _config.CodEsta = lCodEsta
                _isBusy = False
                ckSupervisar.Checked = False
            Else
                btLicencia.Visible = True
                _isBusy = True
            End If

            ' The countries are bound before the saved country is restored, because SelectedValue
            ' can only match an item once a DataSource is set.
            Dim lP = FiscalCatalog.getPaises()

            With cbPais
                .ValueMember = "cod"
                .DisplayMember = "descrip"
                .DataSource = lP
            End With

            If Not (IsNothing(_config.CodPais)) Then
                cbPais.SelectedValue = _config.CodPais
            End If

            ' This must run after the saved country is selected, because it reads
            ' cbPais.SelectedItem.
            CargarProveedores()

            ' Stations are queried by _config.CodEstaSQL; when _config was just replaced, this
            ' uses the new default station list.
            Dim lEste = SpoolerQueries.getEsta(_config.CodEstaSQL)

            GridHelpers.BindGridAndMeasureWidth(dgEstaciones, lEste)

        Catch ex As Exception
            ' Load errors are shown to the user and written to debug output, and the form still
            ' opens with whatever was bound before the failure.
            Debug.Print(ex.Message)
            Debug.Print(ex.StackTrace)
            MsgBox(String.Format("No se pudo cargar la configuración completa: {0}", ex.Message), MsgBoxStyle.OkOnly, EmbeddedStrings.ReadString(5019))
        End Try
        ' This sits outside the Try, so drag-and-drop is enabled even when loading fails.
        Me.AllowDrop = True
    End Sub

    Private Sub CargarProveedores()

        ' With no country selected this is Nothing, and the provider list is left as it was.
        Dim PaisSeleccionado = DirectCast(cbPais.SelectedItem, cItem)

        If Not (IsNothing(PaisSeleccionado)) Then


            Dim lFiscal = FiscalCatalog.getProveedoresGeneral(PaisSeleccionado.cod)
            With cbProveedorFiscal
                .ValueMember = "cod"
                .DisplayMember = "descrip"
                .DataSource = lFiscal
            End With

            ' The saved provider is restored before ActualizarProveedorFiscal reads SelectedItem.
            If Not (IsNothing(_config.CodFabricante)) Then
                cbProveedorFiscal.SelectedValue = _config.CodFabricante
            End If

            ActualizarProveedorFiscal()


        End If



    End Sub


    ''' <summary>
    ''' SelectionChangeCommitted fires only on user picks, so setting SelectedValue in code during
    ''' Load does not reload the providers.
    ''' </summary>
    Private Sub cbPais_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbPais.SelectionChangeCommitted

        CargarProveedores()

    End Sub

    Private Sub ActualizarProveedorFiscal()

        Dim oProveedorFiscal = DirectCast(cbProveedorFiscal.SelectedItem, cProveedoresFiscales)

        If Not (IsNothing(oProveedorFiscal)) Then

            ' Every provider-specific control is hidden first. Then the branch chosen by the
            ' impresora flag shows only its own set.
            PanelExImpresoras.Visible = False
            PanelExFactElectronica.Visible = False
            lbPuerto.Visible = False
            cbPuertos.Visible = False
            ckFacElecTesteo.Visible = False
            cbRepresentacionGrafica.Visible = False
            ckUpFirm.Visible = False
            lbInfoBema.Visible = False
            dgEstaciones.Visible = True


            If (oProveedorFiscal.impresora = True) Then
                cargarImpresora(oProveedorFiscal)
            Else
                cargarFacturacionElect(oProveedorFiscal)
            End If

        End If

        'formulario general
        ckUsarServicio.Checked = _config.UsarOtraFuenteDatos
        ' The saved branch is copied before rebinding, because CorrelacionesFactElec overwrites
        ' _config.CodSucu with whatever the combo currently shows.
        Dim SoloupdateSuc As String = _config.CodSucu

        'en el metodo de update hay un evento que cambia el codsucu, se debe quitar ese evento y luego reasignarlo
        RemoveHandler Me.cbSASUCURSAL.SelectedIndexChanged, AddressOf cbSASUCURSAL_SelectedIndexChanged

        With cbSASUCURSAL
            .ValueMember = "CodSucu"
            .DisplayMember = "Descrip"
            .DataSource = SpoolerQueries.getSASUCURSAL()

        End With


        ' The handler is reattached before SelectedValue is set, so picking the saved branch
        ' refreshes the numbering. With no branch saved yet, the first one bound stays selected.
        AddHandler Me.cbSASUCURSAL.SelectedIndexChanged, AddressOf cbSASUCURSAL_SelectedIndexChanged

        If Not (IsNothing(SoloupdateSuc)) Then cbSASUCURSAL.SelectedValue = SoloupdateSuc


        ' This runs unconditionally, so the numbering is shown even when no branch was saved or
        ' the index did not change. When the event did fire, the numbering is read twice.
        CorrelacionesFactElec()


    End Sub

    Private Sub cbProveedorFiscal_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbProveedorFiscal.SelectionChangeCommitted

        ActualizarProveedorFiscal()

    End Sub

    Private Sub cargarImpresora(ByVal oProveedorFiscal As cProveedoresFiscales)

        Me.PanelExImpresoras.Visible = True
        Me.lbPuerto.Visible = True
        Me.cbPuertos.Visible = True

        ' Port names are sorted as plain strings, so for example COM10 comes before COM2.
        Dim listadoUsbCbs As String() = My.Computer.Ports.SerialPortNames.ToArray()
        Array.Sort(listadoUsbCbs)
        Me.cbPuertos.Enabled = True
        Me.iiNroCopiasIF.Value = _config.NroCopias
        Me.ckUpFirm.Checked = _config.UpFirm
        Me.ckSupervisar.Checked = _config.Supervisar
        Me.ckDocHoy.Checked = _config.DocHoy
        Me.ckCorrel.Checked = _config.Correl
        Me.ckEstaView.Checked = _config.EstaView
        Me.ckAjustarTransaccion.Checked = _config.AjustarTransaccion
        Me.ckDetenerEnvioTransPendientes.Checked = _config.DetenerEnvioTransPendientes
        Me.ckReImpTransaccion.Checked = _config.ReImpTransaccion

        ' The handler is detached so that restoring the saved value does not run
        ' MultiplyFactorChanged.
        RemoveHandler Me.ckMultiplicarFactor.CheckedChanged, AddressOf MultiplyFactorChanged
        Me.ckMultiplicarFactor.Checked = _config.MutiplicarFactor
        AddHandler Me.ckMultiplicarFactor.CheckedChanged, AddressOf MultiplyFactorChanged

        Select Case oProveedorFiscal.cod

            ' Some provider codes show the firmware option; others disable port selection and show
            ' the info label instead.
            Case EmbeddedStrings.ReadString(213800), EmbeddedStrings.ReadString(214689), EmbeddedStrings.ReadString(210804)

                Me.ckUpFirm.Visible = True
            Case EmbeddedStrings.ReadString(213840), EmbeddedStrings.ReadString(210813)
                Me.cbPuertos.Enabled = False
                Me.lbInfoBema.Visible = True

        End Select


        ' The port list is rebuilt on every call and the saved port is written as text afterwards,
        ' so the old items never stay behind.
        Me.cbPuertos.Items.Clear()
        Me.cbPuertos.Items.AddRange(listadoUsbCbs)
        Me.cbPuertos.Text = _config.Puerto

        listImp.Items.Clear()


        ' The print options are rebuilt from the configuration. Each item's Name holds the option
        ' id and its check state follows act. Setting SelectedIndex to -1 leaves no row
        ' highlighted.
        For Each oImprimir In FiscalCatalog.getLImprimir(_config, False)

            Dim li As ListBoxItem

            li = New ListBoxItem
            li.Name = oImprimir.id
            li.Text = oImprimir.Descrip
            li.CheckState = If(oImprimir.act, CheckState.Checked, CheckState.Unchecked)
            listImp.Items.Add(li)

        Next
        listImp.SelectedIndex = -1

    End Sub


    Private Sub cargarFacturacionElect(ByVal oProveedorFiscal As cProveedoresFiscales)
        iiDecimales.Value = _config.Decim
        ckAjustarTransaccion.Checked = _config.AjustarTransaccion
        ckDetenerEnvioTransPendientes.Checked = _config.DetenerEnvioTransPendientes

        ' Detached so that loading the saved value does not run WarnIfChecked.
        RemoveHandler Me.ckNoVerificarEjecucionApp.CheckedChanged, AddressOf WarnIfChecked
        ckNoVerificarEjecucionApp.Checked = _config.NoVerificarEjecucionApp
        AddHandler Me.ckNoVerificarEjecucionApp.CheckedChanged, AddressOf WarnIfChecked

        Me.PanelExFactElectronica.Visible = True
        Me.cbRepresentacionGrafica.Visible = True
        Me.ckFacElecTesteo.Visible = True


        Try

            Dim lImpreWin As New List(Of String)

            ' Two fixed names are offered first, ahead of the printers installed on this machine.
            lImpreWin.Add("Microsoft Print to PDF")
            lImpreWin.Add("Microsoft XPS Document Writer")

            lImpreWin.AddRange(PrinterSettings.InstalledPrinters.Cast(Of String).ToList)

            cbImpresoraWindows.DataSource = lImpreWin

            ' With no electronic-invoicing settings saved, the PDF printer is the default.
            cbImpresoraWindows.Text = If(Not IsNothing(_config.oFactElec), _config.oFactElec.ImpresoraWindows, "Microsoft Print to PDF")

        Catch ex As Exception

            ' A failure here only leaves the printer list unfilled; the rest of the method still
            ' runs.
            MsgBox(String.Format("No se pudo cargar la lista de impresoras disponibles: {0}", ex.Message), MsgBoxStyle.OkOnly, EmbeddedStrings.ReadString(5019))

        End Try

        ' RefreshTestButtons is detached while the list is bound and reattached before the value
        ' is set. That way only the final selection, either the saved type or the fallback when
        ' oFactElec is Nothing, refreshes the buttons.
        RemoveHandler cbRepresentacionGrafica.SelectedIndexChanged, AddressOf RefreshTestButtons

        With cbRepresentacionGrafica
            .ValueMember = "cod"
            .DisplayMember = "descrip"
            .DataSource = FiscalCatalog.getTipoRepresentacionGraficas()

        End With

        AddHandler cbRepresentacionGrafica.SelectedIndexChanged, AddressOf RefreshTestButtons
        cbRepresentacionGrafica.SelectedValue = If(_config.oFactElec?.TipoRepresentacionGrafica, EmbeddedStrings.ReadString(209751))

        iiNroCopiasFE.Value = _config.NroCopias

        If Not (IsNothing(_config.oFactElec)) Then

            ' Each box is guarded by the list length. With 3 credentials saved, boxes 0 to 2 are
            ' filled and boxes 3 to 14 are cleared.
            txCredencial0.Text = If(_config.oFactElec.Credenciales.Count > 0, _config.oFactElec.Credenciales(0), "")
            txCredencial1.Text = If(_config.oFactElec.Credenciales.Count > 1, _config.oFactElec.Credenciales(1), "")
            txCredencial2.Text = If(_config.oFactElec.Credenciales.Count > 2, _config.oFactElec.Credenciales(2), "")
            txCredencial3.Text = If(_config.oFactElec.Credenciales.Count > 3, _config.oFactElec.Credenciales(3), "")
            txCredencial4.Text = If(_config.oFactElec.Credenciales.Count > 4, _config.oFactElec.Credenciales(4), "")
            txCredencial5.Text = If(_config.oFactElec.Credenciales.Count > 5, _config.oFactElec.Credenciales(5), "")
            txCredencial6.Text = If(_config.oFactElec.Credenciales.Count > 6, _config.oFactElec.Credenciales(6), "")
            txCredencial7.Text = If(_config.oFactElec.Credenciales.Count > 7, _config.oFactElec.Credenciales(7), "")
            txCredencial8.Text = If(_config.oFactElec.Credenciales.Count > 8, _config.oFactElec.Credenciales(8), "")
            txCredencial9.Text = If(_config.oFactElec.Credenciales.Count > 9, _config.oFactElec.Credenciales(9), "")
            txCredencial10.Text = If(_config.oFactElec.Credenciales.Count > 10, _config.oFactElec.Credenciales(10), "")

            txCredencial11.Text = If(_config.oFactElec.Credenciales.Count > 11, _config.oFactElec.Credenciales(11), "")
            txCredencial12.Text = If(_config.oFactElec.Credenciales.Count > 12, _config.oFactElec.Credenciales(12), "")
            txCredencial13.Text = If(_config.oFactElec.Credenciales.Count > 13, _config.oFactElec.Credenciales(13), "")
            txCredencial14.Text = If(_config.oFactElec.Credenciales.Count > 14, _config.oFactElec.Credenciales(14), "")

            ckFacElecTesteo.Checked = _config.oFactElec.Testeo
            cbRepresentacionGrafica.SelectedValue = _config.oFactElec.TipoRepresentacionGrafica

        End If

        ApplyProviderSettings()

    End Sub

    Private Sub cbSASUCURSAL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSASUCURSAL.SelectedIndexChanged

        CorrelacionesFactElec()

    End Sub

    Private Sub CorrelacionesFactElec()

        ' The current combo values are written into _config first, because the numbering queries
        ' read branch and country from it.
        With _config
            .CodSucu = cbSASUCURSAL.SelectedValue
            .CodPais = cbPais.SelectedValue
        End With

        ' One request object is used for both queries. TipoFac "01" fetches the invoice numbering;
        ' then it is switched to "02" for the credit notes. The first query must finish before the
        ' switch.
        Dim oTranserp As New cTransERP With {
            .TipoFac = "01",
            .oClient = New cClient With {.TipoCli = 0}
        }

        Dim oTotAppFisical As New cCydeTra With {
            .oTransERP = oTranserp,
            .oConfig = _config
        }

        Dim oFacCorrel = SpoolerQueries.getSACORRELSIS(oTotAppFisical)

        oTotAppFisical.oTransERP.TipoFac = "02"

        Dim oNCCorrel = SpoolerQueries.getSACORRELSIS(oTotAppFisical)

        ' Each result gives a prefix (ValueStr), a range (Desde to Hasta) and the next number
        ' (ValueInt).
        txFacturaPrefijo.Text = oFacCorrel.ValueStr
        iiFacturaDesde.Value = oFacCorrel.Desde
        iiFacturaProxima.Value = oFacCorrel.ValueInt
        iiFacturaHasta.Value = oFacCorrel.Hasta


        txNCreditoPrefijo.Text = oNCCorrel.ValueStr
        iiNCreditoDesde.Value = oNCCorrel.Desde
        iiNCreditoProxima.Value = oNCCorrel.ValueInt
        iiNCreditoHasta.Value = oNCCorrel.Hasta

    End Sub

End Class
