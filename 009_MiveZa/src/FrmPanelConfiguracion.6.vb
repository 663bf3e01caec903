' Saves the fiscal configuration panel and loads its alternate data source section. The save
' handler reads the selected fiscal provider, active stations, printer list and many option
' controls into a cConfig. For non-printer providers it also writes the invoice and credit note
' correlatives, builds the electronic invoicing settings, runs country-specific table setup and
' collects validation messages. The config is persisted only when validation passes and there is a
' station code, another data source or a digital-printer provider; pending transactions are
' checked first, then the printer is opened and closed through App.PrinterDispatcher. Both
' handlers also read the shared _config field.
Imports DevComponents.DotNetBar
Imports System.Text
Imports CydeTra
Imports CydeTra.cUtiles
Imports DevComponents.DotNetBar.Metro
Imports TalteRex
Imports TalteRex.cJSON
Imports System.IO
Imports GarreTec


Partial Public Class FrmPanelConfiguracion

    Inherits MetroForm


    ''' <summary>
    ''' Builds and validates a cConfig from the form, then saves it and cycles the printer. When the
    ''' save is refused, a toast gives the reason. bGuardarTrans starts True and is cleared only for
    ''' non-printer providers, where it is set again from whether any validation message was
    ''' collected.
    ''' </summary>
    Private Sub SaveFiscalConfiguration(sender As Object, e As EventArgs) Handles btGuardar.Click

        Dim nro = 1
        Dim oConf As cConfig
        Dim bGuardarTrans As Boolean = True
        Dim sError As New StringBuilder
        Dim sDetRta As String = ""
        Dim oPro As cProveedoresFiscales = CType(cbProveedorFiscal.SelectedItem, cProveedoresFiscales)
        ' VB evaluates And before Or, so this passes in three cases: a printer provider with a
        ' port typed, the PRU provider, or a non-printer provider with a non-empty code.
        If oPro.impresora And cbPuertos.Text.Length > 0 Or oPro.cod = "PRU" Or Not oPro.impresora And oPro.cod.Length > 0 Then

            Dim oImpsCod As New List(Of String)
            ' Station codes come from the grid rows whose Act flag is set; the grid's DataSource
            ' must be a List(Of cEstacion) for this cast to succeed.
            Dim lEst = CType(dgEstaciones.DataSource, List(Of cEstacion))
            oImpsCod.AddRange(lEst.Where(Function(x) x.Act).Select(Function(d) d.Codigo).ToList())


            ' Providers in the digital printer list replace the ticked stations with the single
            ' code P.
            If FiscalCatalog.getVENImpDigital().Contains(cbProveedorFiscal.SelectedValue) Then
                oImpsCod = New List(Of String) From {"P"}
            End If

            Dim limp As New List(Of CydeTra.cImprimir)
            ' Each entry of the printer check list becomes a cImprimir keyed by the item's Name,
            ' with its check state as the active flag.
            For Each d As DevComponents.DotNetBar.ListBoxItem In listImp.Items
                Dim oImp As New CydeTra.cImprimir
                oImp.id = d.Name
                oImp.act = d.CheckState
                limp.Add(oImp)
            Next
            ' ImpresoraWindows is filled only for non-printer providers: the provider description,
            ' then " PRUEBAS" when testing is checked, which the format's own space turns into two
            ' spaces. CodSucu falls back to 00001 when no branch is selected. ClietesReten is
            ' carried over from the loaded _config rather than read from a control.
            oConf = New cConfig With {
                    .Save = True,
                    .BaseDatos = App.SharedServices.ConnectionParameters.db,
                    .CodPais = cbPais.SelectedValue,
                    .CodEsta = oImpsCod,
                    .CodFabricante = cbProveedorFiscal.SelectedValue,
                    .Puerto = cbPuertos.Text,
                    .Estacion = txEsta.Text,
                    .EstaView = ckEstaView.Checked,
                    .Supervisar = ckSupervisar.Checked,
                    .MutiplicarFactor = ckMultiplicarFactor.Checked,
                    .UpFirm = ckUpFirm.Checked,
                    .DocHoy = ckDocHoy.Checked,
                    .Correl = ckCorrel.Checked,
                    .NroCopias = iiNroCopiasIF.Value,
                    .MaxItSt = intMaxItSt.Value,
                    .ImpresoraWindows = If(Not oPro.impresora, String.Format("{0} {1}", oPro.descrip, If(ckFacElecTesteo.Checked, " PRUEBAS", "")), ""),
                    .CodSucu = If(IsNothing(cbSASUCURSAL.SelectedValue), "00001", cbSASUCURSAL.SelectedValue),
                    .NoNotificarError = ckNoNotificarError.Checked,
                    .MontoVerdadero = ckMontoVerdadero.Checked,
                    .LImp = limp,
                    .AjustarTransaccion = ckAjustarTransaccion.Checked,
                    .DetenerEnvioTransPendientes = ckDetenerEnvioTransPendientes.Checked,
                    .NoVerificarEjecucionApp = ckNoVerificarEjecucionApp.Checked,
                    .ClietesReten = _config.ClietesReten,
                    .ReImpTransaccion = ckReImpTransaccion.Checked,
                    .Decim = iiDecimales.Value
                }
            ' The point-of-sale invoice prefix is looked up from the config just built.
            oConf.PrefijoPVenta = SpoolerQueries.getPrefijoFacturaPuntoVentas(oConf)
            ' Printer-only options are cleared, copies come from the electronic invoicing copies
            ' control, and saving stays off until the validation below resets the flag.
            If Not oPro.impresora Then
                bGuardarTrans = False
                oConf.Puerto = ""
                oConf.Supervisar = False
                oConf.UpFirm = False
                oConf.DocHoy = False
                oConf.LImp = Nothing
                oConf.MaxItSt = 0
                oConf.topesIF = Nothing
                oConf.NroCopias = iiNroCopiasFE.Value
                ' Invoice and credit note ranges (from, next, to, prefix) are written before any
                ' validation runs, so they are stored even when the save is later refused.
                SpoolerQueries.putSACORRELSIS(oConf,
                                      New cCorrelativos With {
                                        .Desde = iiFacturaDesde.Value,
                                        .ValueInt = iiFacturaProxima.Value,
                                        .Hasta = iiFacturaHasta.Value,
                                        .ValueStr = txFacturaPrefijo.Text
                                        },
                                        New cCorrelativos With {
                                        .Desde = iiNCreditoDesde.Value,
                                        .ValueInt = iiNCreditoProxima.Value,
                                        .Hasta = iiNCreditoHasta.Value,
                                        .ValueStr = txNCreditoPrefijo.Text
                                        }
                                      )


                ' The credential list always has 17 entries, fifteen text boxes followed by two
                ' empty strings, so each credential keeps a fixed position.
                oConf.oFactElec = New cFacturacionElectronica With {
                    .Proveedor = oPro.cod,
                    .Credenciales = New List(Of String) From {txCredencial0.Text.Trim, txCredencial1.Text.Trim, txCredencial2.Text.Trim, txCredencial3.Text.Trim, txCredencial4.Text.Trim, txCredencial5.Text.Trim, txCredencial6.Text.Trim, txCredencial7.Text.Trim, txCredencial8.Text.Trim, txCredencial9.Text.Trim, txCredencial10.Text.Trim, txCredencial11.Text.Trim, txCredencial12.Text.Trim, txCredencial13.Text.Trim, txCredencial14.Text.Trim, "", ""},
                    .Testeo = ckFacElecTesteo.Checked,
                    .correlativoSA = oPro.correlativoSA,
                    .ImpresoraWindows = cbImpresoraWindows.Text,
                    .TipoRepresentacionGrafica = cbRepresentacionGrafica.SelectedValue
                }

                ' Each listed country stores its demographic data and creates its extra tables;
                ' any other country skips this step.
                Select Case oConf.CodPais
                    Case "COL"
                        SpoolerQueries.putDemografia(oConf.CodPais)
                        Dim colX = ADCOL.crearColTablasAdicionales
                        Dim s = txFacturaPrefijo.Text
                        ' A prefix is accepted only when it is non-empty, not numeric as a whole
                        ' and its last character is not a digit. For example FE passes, while 12
                        ' or FE1 is cleared and adds a message.
                        If s.Length > 0 AndAlso Not IsNumeric(s) AndAlso Not Char.IsDigit(s.Last) Then
                        Else
                            txFacturaPrefijo.Text = ""
                            sError.AppendLine("Prefijo de factura debe terminar en un numero o no utilizar prefijo")
                        End If

                        Dim x = txNCreditoPrefijo.Text
                        If x.Length > 0 AndAlso Not IsNumeric(x) AndAlso Not Char.IsDigit(x.Last) Then
                        Else
                            txNCreditoPrefijo.Text = ""
                            sError.AppendLine("Prefijo de Nota de Credito debe terminar en un numero o no utilizar prefijo")
                        End If
                        ' Because rejected prefixes were just emptied, this also fires whenever
                        ' either check above fails, adding a second message.
                        If txFacturaPrefijo.Text.Length = 0 Or txNCreditoPrefijo.Text.Length = 0 Then
                            sError.AppendLine("Debe indicar un prefijo para facturas y/o notas de credito")
                        End If

                    Case "CRC"
                        Dim x = SpoolerQueries.putDemografia(oConf.CodPais)
                        Dim xpp = CostaRicaDataAccess.crearTablasAdicionalCR

                    Case "PAN"
                        SpoolerQueries.putDemografia(oConf.CodPais)
                        Dim xpp = ADpan.crearTablasAdicionalPan

                End Select


                ' PAN and DOM also get the electronic invoicing email table.
                Select Case oConf.CodPais
                    Case "PAN", "DOM"
                        Dim xujd = ADFEL.crearTablaAdicionalEmailFEL()
                End Select

                ' For BIS, CertificadosBIS.txt must exist in the base directory, and its text is
                ' appended to InfoAdd inside BIS tags. For BIS with the file present and for every
                ' other provider, missing provider credentials add a message; when they are
                ' complete an empty string is appended instead.
                Select Case oConf.CodFabricante
                    Case "BIS"
                        Dim ruta = App.FiscalGlobals.BaseDirectory + "\CertificadosBIS.txt"
                        Dim cont = ""
                        If System.IO.File.Exists(ruta) Then
                            cont = System.IO.File.ReadAllText(ruta)
                            sError.AppendLine(If(AllFieldsFilled(oPro.credeciales), "", "Debe ingresar las credenciales del proveedor fiscal"))
                            oConf.InfoAdd &= String.Format("<BIS>{0}</BIS>", cont)
                        Else
                            sError.Append("Deben existir el archivo de certificados: certificadosBIS.txt")
                        End If
                    Case Else
                        sError.AppendLine(If(AllFieldsFilled(oPro.credeciales), "", "Debe ingresar las credenciales del proveedor fiscal"))
                End Select


                ' For FACE and BIS, the token credential is split on dots. Fewer than three parts
                ' opens a message box with the dot count; for example, abc.def gives two parts and
                ' reports 1. This warning does not add to sError, so it does not block the save.
                Select Case oConf.CodFabricante
                    Case "FACE", "BIS"
                        Dim token = ""
                        Select Case oConf.CodFabricante
                            Case "FACE", "BDO"
                                token = txCredencial2.Text
                            Case "BIS"
                                token = txCredencial5.Text
                        End Select
                        Dim arra = token.Split(".")
                        If arra.Length < 3 Then
                            Dim y = MsgBox(String.Format("En los token debe haber dos punto(s), ingresaste {0}", arra.Length - 1, vbNewLine, vbNewLine, vbNewLine, vbNewLine, vbNewLine), MsgBoxStyle.OkOnly, "Token")

                        End If
                End Select
                ' Any text left after trimming keeps bGuardarTrans False and becomes the toast
                ' text shown on failure.
                sDetRta = sError.ToString.Trim
                bGuardarTrans = sDetRta.Length <= 0
            End If

            ' The alternate data source is applied for printer and non-printer providers alike.
            oConf.UsarOtraFuenteDatos = ckUsarServicio.Checked

            If ckUsarServicio.Checked Then
                Dim oCodFuenteDatos As cItemGenericoPlus = cbFuentesDatos.SelectedItem
                oConf.oOtraFuenteDatos =
                    New cOtraFuenteDatos With {
                    .FuenteDatos = oCodFuenteDatos.Cod,
                    .Credenciales = New List(Of String) From {txServicios0.Text.Trim, txServicios1.Text.Trim, txServicios2.Text.Trim, txServicios3.Text.Trim, txServicios4.Text.Trim, txServicios5.Text.Trim, txCredencial6.Text.Trim}
                    }
                ' With a data source in use, the station codes are replaced by the source's code,
                ' so the station count checked below is non-zero.
                oImpsCod.Clear()
                oImpsCod.Add(oCodFuenteDatos.Cod)


                ' The ARR source updates its tables using the first services field.
                Select Case oCodFuenteDatos.Cod
                    Case "ARR"
                        Dim bResul = ADOfiBarman.ActualizarTablas(txServicios0.Text)
                End Select

            End If


            Dim bOtraFuenteDatos = oConf.UsarOtraFuenteDatos
            Dim bVEN_FEL = FiscalCatalog.getVENImpDigital.Contains(oConf.CodFabricante)
            Dim bsacorrelsis = oImpsCod.Count > 0

            ' A save needs bGuardarTrans to be True plus at least one of these: a station code,
            ' another data source, or a digital-printer provider.
            If bGuardarTrans AndAlso (bsacorrelsis Or bOtraFuenteDatos Or bVEN_FEL) Then
                ' When transactions are pending the user chooses: Yes keeps them for later
                ' sending, while No, the default button, calls upFact with the new config before
                ' it is saved.
                Dim tmp = SpoolerQueries.getNroTran(oConf)
                If tmp > 0 Then
                    Dim z = MsgBox(String.Format("Hay {0} transacciones pendientes por enviar, ¿Desea dejarlas para que sean enviadas?{1}( Si, indica que mantendra las transacciones para que sean enviadas en su momento", tmp, vbNewLine), CType(MsgBoxStyle.Critical + MsgBoxStyle.YesNo + vbDefaultButton2 + MsgBoxStyle.Question, MsgBoxStyle), App.ProgramSettings.ProgramInfo.sNombre)
                    If z = vbNo Then
                        SpoolerQueries.upFact(oConf)
                    End If
                End If
                ' The config is saved before the printer is opened, and the printer is closed
                ' afterwards whether or not the DEC branch ran.
                App.ConfigStore.SaveConfig(oConf)
                Dim db = App.PrinterDispatcher.OpenPrinter(oConf)
                ' For DEC, when the configuration flag cannot be saved, the message either asks
                ' for support credentials or, when GetFlagList returns fewer than 64 entries,
                ' reports how many reserved invoices exist. The configuration is printed before
                ' the message is shown.
                If oConf.CodFabricante = "DEC" Then
                    If Not App.PrinterDispatcher.SaveConfigurationFlag() Then
                        Dim xt = "Debe colocar credenciales soporte@spooler.example/<PASSWORD> en: "
                        Dim lSacorrelsis = App.PrinterDispatcher.GetFlagList(oConf)
                        If lSacorrelsis.Count < 64 Then
                            xt = String.Format("Debe dejar 64 facturas reservada en maquina fiscal: {0} => {1}  TIENES {2}", App.FiscalGlobals.PrinterModel, vbNewLine, lSacorrelsis.Count)

                        End If
                        App.PrinterDispatcher.PrintConfiguration(oConf)
                        Dim x = MsgBox(String.Format("{0}{1}", vbNewLine, xt), vbExclamation, String.Format("{0} {1}", App.ProgramSettings.ProgramInfo.sNombre, App.FiscalGlobals.LastResponse))
                    End If
                End If
                Dim strTrans = App.PrinterDispatcher.ClosePrinter(oConf)
                Dim sMsg = "Puede cerrar esta ventana y seguir trabajando"
                Dim nint = DevComponents.DotNetBar.ToastNotification.Show(Me, sMsg, 4000)
            Else
                ' With no station code the toast says so. Otherwise the save can only have been
                ' refused by validation, so the collected messages are shown.
                If oImpsCod.Count = 0 Then
                    Dim nint = DevComponents.DotNetBar.ToastNotification.Show(Me, "No ha seleccionado ninguna estacion de trabajo", 3000)
                Else
                    If Not bGuardarTrans Then
                        DevComponents.DotNetBar.ToastNotification.Show(Me, sDetRta, 3000)
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands the current _config to the test set form and opens it modally when the config was
    ''' saved or the ADCOL extra-field check returns True. Otherwise it asks for the fiscal machine
    ''' to be configured first.
    ''' </summary>
    Private Sub btCrearPruebas_Click(sender As Object, e As EventArgs) Handles btCrearPruebas.Click
        My.Forms.FrmColSetHabilitacion.oConf = _config

        If _config.Save Or ADCOL.getVerificarCamposAdicionales() Then
            My.Forms.FrmColSetHabilitacion.ShowDialog()
        Else
            Dim ba = MsgBox("Debe configurar la maquina fiscal primero", vbExclamation, String.Format("{0} {1}", App.ProgramSettings.ProgramInfo.sNombre, App.FiscalGlobals.LastResponse))
        End If
    End Sub


    ''' <summary>
    ''' Reloads the data source list each time the services panel becomes visible, so the fields
    ''' reflect the current _config on every return.
    ''' </summary>
    Private Sub PanelServicios_VisibleChanged(sender As Object, e As EventArgs) Handles PanelServicios.VisibleChanged
        If sender.Visible Then
            LoadOtherDataSource()
        End If
    End Sub


    ''' <summary>
    ''' Binds the data source combo, then fills the first six services fields from the stored
    ''' credentials. Missing positions become empty text: a list of two fills fields 0 and 1 and
    ''' clears 2 to 5. With no stored source, the fields keep whatever they already held.
    ''' </summary>
    Private Sub LoadOtherDataSource()
        With cbFuentesDatos
            .ValueMember = "Cod"
            .DisplayMember = "Des"
            ' DataSource is assigned after ValueMember and DisplayMember, so the combo shows Des
            ' and returns Cod from the catalog items.
            .DataSource = FiscalCatalog.getFuentesDatos
        End With
        If Not IsNothing(_config.oOtraFuenteDatos) Then
            If Not IsNothing(_config.oOtraFuenteDatos.FuenteDatos) Then
                cbFuentesDatos.SelectedValue = _config.oOtraFuenteDatos.FuenteDatos
            End If
            txServicios0.Text = If(_config.oOtraFuenteDatos.Credenciales.Count > 0, _config.oOtraFuenteDatos.Credenciales(0), "")
            txServicios1.Text = If(_config.oOtraFuenteDatos.Credenciales.Count > 1, _config.oOtraFuenteDatos.Credenciales(1), "")
            txServicios2.Text = If(_config.oOtraFuenteDatos.Credenciales.Count > 2, _config.oOtraFuenteDatos.Credenciales(2), "")
            txServicios3.Text = If(_config.oOtraFuenteDatos.Credenciales.Count > 3, _config.oOtraFuenteDatos.Credenciales(3), "")
            txServicios4.Text = If(_config.oOtraFuenteDatos.Credenciales.Count > 4, _config.oOtraFuenteDatos.Credenciales(4), "")
            txServicios5.Text = If(_config.oOtraFuenteDatos.Credenciales.Count > 5, _config.oOtraFuenteDatos.Credenciales(5), "")
        End If
    End Sub

End Class
