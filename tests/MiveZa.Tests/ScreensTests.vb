Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports App
Imports MiveZa.My
Imports Xunit

''' <summary>
''' The spooler's screens, opened as FrmPpal and its forms open them (My.Forms default instances, ShowDialog) on the
''' SQLite ERP stand-in and the simulated printer, each driven through its main button.
''' </summary>
Public Class ScreensTests
    Implements IDisposable
    Private Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "mzscreens-" & Guid.NewGuid().ToString("N"))

    ' ConfigStore.LoadConfig leaves the stations in FiscalGlobals.StationCodesSql (a filter of the document queries) and the forms
    ' set the thread culture: other tests start without them.
    Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub Dispose() Implements IDisposable.Dispose
        FiscalGlobals.StationCodesSql = Nothing
        Threading.Thread.CurrentThread.CurrentCulture = _culture
        ' FrmConf and its settings panel are default instances (My.Forms) that keep the side-menu item and config they had.
        MyProject.Forms.FrmConf = Nothing
        MyProject.Forms.FrmPanelConfiguracion = Nothing
    End Sub

    ''' <summary>A working folder with the UDL file and a fresh ERP file, opened as FrmPpal_Load opens it, and the given config saved (none: a first start).</summary>
    Private Sub Setup(config As CydeTra.cConfig, ParamArray sql As String())
        Directory.CreateDirectory(_dir)
        Environment.CurrentDirectory = _dir
        Environment.SetEnvironmentVariable("FPSIM_DIR", Path.Combine(_dir, "fpsim"))
        File.WriteAllText(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL), "[oledb]" & vbCrLf & "; Everything after this line is an OLE DB initstring" & vbCrLf & "Provider=SQLite;Data Source=erp.db;Initial Catalog=ERP" & vbCrLf)
        SharedServices.ConnectionParameters = SharedServices.ConnectorPrimary.Conexion(Path.Combine(_dir, TalteRex.Conectar.ArchivoUDL))
        Assert.True(SharedServices.ConnectorPrimary.Ejecutar(File.ReadAllText(Path.Combine(Repo, "stubs", "ErpDatabase", "erp_schema.sql"))) >= 0)
        For Each s In sql
            Assert.True(SharedServices.ConnectorPrimary.Ejecutar(s) >= 0, s)
        Next
        If config IsNot Nothing Then ConfigStore.SaveConfig(config)
    End Sub

    ''' <summary>Shows the form modally; steps run once it is up (nested dialogs included), then what is still open is closed.</summary>
    Private Shared Sub ShowDialogAnd(f As Form, steps As Action)
        Dim err As Exception = Nothing
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               Try
                                   steps()
                               Catch ex As Exception
                                   err = ex
                               End Try
                               If Not f.IsDisposed Then f.Close()
                               ' Mono's Close validates every bound control (.NET the active one) and stays open when one refuses
                               ' (FrmClientes' empty address combos): a dialog result closes it as a dialog button does.
                               If Not f.IsDisposed AndAlso f.Visible Then f.DialogResult = DialogResult.Cancel
                           End Sub
        t.Start()
        Try
            f.ShowDialog()
        Finally
            t.Dispose()
        End Try
        If err IsNot Nothing Then Throw New Exception(err.ToString())
    End Sub

    ''' <summary>While it runs, every message box and every form of type T that opens is answered/closed (after look(form)).</summary>
    Friend Shared Function Watch(Of T As Form)(look As Action(Of T), Optional answer As DialogResult = DialogResult.Yes) As Timer
        Dim w As New Timer With {.Interval = 200}
        AddHandler w.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Visible AndAlso f.GetType().Name.Contains("MessageBox") Then
                                       f.DialogResult = answer
                                   ElseIf look IsNot Nothing AndAlso f.Visible AndAlso TypeOf f Is T AndAlso f.Modal Then
                                       look(DirectCast(f, T))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        w.Start()
        Return w
    End Function

    Private Shared Sub Key(c As Control, k As Char)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyPressEventArgs(k)})
    End Sub

    ''' <summary>Picks an entry of a combo box as the user does (SelectedIndexChanged, then SelectionChangeCommitted).</summary>
    Private Shared Sub Choose(cb As ComboBox, index As Integer)
        cb.SelectedIndex = index
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cb, {EventArgs.Empty})
    End Sub

    ''' <summary>A control the form declares Private.</summary>
    Private Shared Function Ctl(f As Form, name As String) As Object
        Return f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Function Toasts(c As Control) As String
        Return String.Join("|", c.Controls.OfType(Of Label)().Where(Function(l) l.GetType() Is GetType(Label)).Select(Function(l) l.Text))
    End Function

    Private Shared Function PrinterConfig() As CydeTra.cConfig
        Return New CydeTra.cConfig With {.Save = True, .BaseDatos = "ERP", .CodPais = EmbeddedStrings.ReadString(109803), .CodFabricante = EmbeddedStrings.ReadString(213800),
            .CodSucu = "00001", .CodEsta = New List(Of String) From {"001"}, .Puerto = "COM1", .NoVerificarEjecucionApp = True}
    End Function

    ''' <summary>
    ''' The IGTF payment dialog (opened by FiscalTransactionHelpers.ApplyIgtfTax): a payment whose save fails (the ERP
    ''' stand-in can't run the save's T-SQL) is taken back out of the sale, so trying again adds it once, not twice.
    ''' </summary>
    <Fact>
    Public Sub IgtfPaymentWhoseSaveFailsIsTakenBackBeforeTheRetry()
        Setup(PrinterConfig())
        Dim t As New CydeTra.cTransERP With {.MtoTotal = 100, .MtoIGTF = 1.5D, .TGravableIGTF = 50, .lPays = New List(Of CydeTra.cPay),
            .iPagDesc = New CydeTra.cIntrPagoImpFiscal With {.liPag = New List(Of CydeTra.cIntTarImpFiscal) From {New CydeTra.cIntTarImpFiscal With {.Nro = 2, .CodIP = "TDD", .Descrip = "DEBITO"}}}}
        Dim f As New FrmIGTF With {.FiscalApp = New CydeTra.cCydeTra With {.oConfig = PrinterConfig(), .oTransERP = t}}
        Using Watch(Of Form)(Nothing)
            ShowDialogAnd(f, Sub()
                                 Choose(CType(Ctl(f, "cbPagoIGTF"), ComboBox), 1)
                                 CType(Ctl(f, "btActualizar"), Button).PerformClick()
                                 CType(Ctl(f, "btActualizar"), Button).PerformClick()
                                 ' The dialog closes only after a save.
                                 f.GetType().GetField("rta", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
                             End Sub)
        End Using
        Assert.Empty(t.lPays)
    End Sub

    ''' <summary>Closing the stopped spooler and answering No keeps the window open, with its timer still off.</summary>
    <Fact>
    Public Sub ClosingTheStoppedSpoolerAndAnsweringNoLeavesItsTimerOff()
        Using f As New FrmPpal
            Dim e As New FormClosingEventArgs(CloseReason.UserClosing, False)
            Using Watch(Of Form)(Nothing, DialogResult.No)
                f.GetType().GetMethod("FrmPpal_FormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, e})
            End Using
            Assert.True(e.Cancel)
            Assert.False(CType(Ctl(f, "Timer"), Timer).Enabled)
        End Using
    End Sub

    ''' <summary>FrmLogin opens FrmConf (with the settings panel) only for SYSDBA, SPECIAL or SOPORTE; another ERP user is refused.</summary>
    <Fact>
    Public Sub LoginRefusesAnOrdinaryUserAndOpensTheSettingsForSysdba()
        Setup(PrinterConfig(), "INSERT INTO SSUSRS VALUES ('SYSDBA', 'Admin'), ('CAJERO', 'Caja')")
        Dim opened As New List(Of String)
        Using Watch(Of FrmConf)(Sub(c) opened.Add(c.SideNavPanelConfiguracion.Controls.OfType(Of Form)().Single().GetType().Name))
            For Each sUser As String In {"CAJERO", "SYSDBA"}
                Dim login As FrmLogin = MyProject.Forms.FrmLogin
                Dim refused As String = ""
                ShowDialogAnd(login, Sub()
                                         login.txUsuario.Text = sUser
                                         Key(login.txUsuario, ChrW(13))
                                         Key(login.txPassword, ChrW(13))
                                         Assert.True(login.btAceptar.Enabled)
                                         login.btAceptar.PerformClick()
                                         refused = Toasts(login)
                                     End Sub)
                If sUser = "CAJERO" Then
                    Assert.Equal("Usuario sin Acceso", refused)
                    Assert.Empty(opened)
                End If
            Next
        End Using
        Assert.Equal({"FrmPanelConfiguracion"}, opened)
    End Sub

    ''' <summary>
    ''' FrmConf shows the settings panel, which saves the provider settings (ConfigStore) and shows them again when the
    ''' settings are opened anew; its side menu's entries open the payment-methods and withholding-clients panels.
    ''' (FrmPanelActualizacion stops in its Load on the SQLite stand-in: see the README.)
    ''' </summary>
    <Fact>
    Public Sub SettingsSaveAndReloadTheProviderSettingsAndOpenTheirPanels()
        Dim c = PrinterConfig()
        c.CodFabricante = EmbeddedStrings.ReadString(13294)
        c.oFactElec = New CydeTra.cFacturacionElectronica With {.Proveedor = c.CodFabricante, .Credenciales = New List(Of String)}
        c.ClietesReten = True
        Setup(c, "INSERT INTO APPSALTO (APP, LETRA, Codigo, ""Estación"", Act) VALUES ('SP', 'A', '001', 'Caja 1', 1)",
              "INSERT INTO SASUCURSAL VALUES ('00001', 'Principal', NULL)", "INSERT INTO SACONF (CodSucu, Observa) VALUES ('00001', 'A')",
              "INSERT INTO SAFACT (CodSucu, TipoFac, NumeroD, OrdenZ, codmodel) VALUES ('00001', 'A', '5', 'PRINT', '001')")
        Using Watch(Of Form)(Nothing)
            Dim conf As FrmConf = MyProject.Forms.FrmConf
            ShowDialogAnd(conf, Sub()
                                    Dim p = DirectCast(conf.SideNavPanelConfiguracion.Controls(0), FrmPanelConfiguracion)
                                    Assert.Equal(c.CodFabricante, p.cbProveedorFiscal.SelectedValue)
                                    ' At the corner of its side-menu panel, as .NET places it, so its Guardar is in view.
                                    Assert.Equal(Drawing.Point.Empty, p.Location)
                                    p.iiNroCopiasFE.Value = 3
                                    p.ckFacElecTesteo.Checked = True
                                    p.btGuardar.PerformClick()
                                End Sub)
            Dim saved = ConfigStore.LoadConfig()
            Assert.Equal(3, saved.NroCopias)
            Assert.True(saved.oFactElec.Testeo)
            Assert.Equal({"001"}, saved.CodEsta)
            Assert.Equal("00001", saved.CodSucu)
            conf = MyProject.Forms.FrmConf
            ShowDialogAnd(conf, Sub()
                                    Dim p = DirectCast(conf.SideNavPanelConfiguracion.Controls(0), FrmPanelConfiguracion)
                                    Assert.Equal(3, p.iiNroCopiasFE.Value)
                                    Assert.True(p.ckFacElecTesteo.Checked)
                                    ' The side menu's entries, clicked as the user does, open their panels.
                                    Dim entries = conf.SideNav1.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().Single().Controls.OfType(Of Button)()
                                    For Each sEntry In {"Metodos de Pago", "Clientes (Ret)"}
                                        entries.Single(Function(b) b.Text = sEntry).PerformClick()
                                    Next
                                    Assert.IsType(Of FrmPanelMetodosPagos)(conf.SideNavPanelMetodosPago.Controls(0))
                                    Assert.IsType(Of FrmPanelClientesTipoReten)(conf.SideNavPanelClientesRet.Controls(0))
                                End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' The supervisor node's command screen (FrmControlSend, opened from a station tile of FrmControl) queues an X report
    ''' for the station; the station's read (its code as APP, as FrmPpal's pass reads it) finds the "FP" command.
    ''' </summary>
    <Fact>
    Public Sub SupervisorXRequestIsQueuedForTheStationToRead()
        Setup(PrinterConfig(), "INSERT INTO SAFACT (CodSucu, TipoFac, NumeroD, Notas10, CodTUsua, OrdenZ, nume00) VALUES ('CAJA1', 'A', '9', 'N', '546', 'PRINT', -1)")
        Dim f As FrmControlSend = MyProject.Forms.FrmControlSend
        f.sEstaCmd = "CAJA1"
        ShowDialogAnd(f, Sub() Ctl(f, "mtRptX").RaiseClick())
        Dim cmd = SpoolerQueries.getControlIFPut("CAJA1").Single()
        Assert.Equal("FP", cmd.Comando)
    End Sub

    ''' <summary>
    ''' The payment-methods panel (FrmConf's side menu) lists the ERP's card instruments (SATARJ), those of the printer's
    ''' saved set ticked, and its send button stores the ticked ones, numbered from 7, as the printer's payment set.
    ''' Its Load enables it only for the model names it lists, none of them a maker code that SendCardPayment sends
    ''' to a printer driver, so the printer itself is not reached.
    ''' </summary>
    <Fact>
    Public Sub TickedPaymentMethodsAreStoredAsThePrintersSet()
        Dim c = PrinterConfig()
        c.CodFabricante = "TOTALFACVE"
        Setup(c, "INSERT INTO SATARJ (CRETAR_CODI, CRETAR_DESC, CRETAR_ACTI) VALUES ('BICENTENARIO', 'Banco Bicentenario', 1), ('ZELLE', 'Pago Zelle', 1)")
        Dim toast As String = ""
        Using Watch(Of Form)(Nothing)
            Dim conf As FrmConf = MyProject.Forms.FrmConf
            ShowDialogAnd(conf, Sub()
                                    conf.SideNav1.SelectedItem = conf.SideNav1.Items.OfType(Of DevComponents.DotNetBar.Controls.SideNavItem)().Single(Function(i) i.Name = "SideNavMetodosPagos")
                                    Dim p = DirectCast(conf.SideNavPanelMetodosPago.Controls(0), FrmPanelMetodosPagos)
                                    Assert.Equal({True, False}, p.dgTARJ.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells(2).Value)))
                                    p.dgTARJ.Rows(1).Cells(2).Value = True
                                    p.btSendTarj.PerformClick()
                                    toast = Toasts(p)
                                End Sub)
        End Using
        Assert.Equal("Instrumentos de Pagos Agregados Satisfactoriamente", toast)
        Dim saved = Newtonsoft.Json.JsonConvert.DeserializeObject(Of CydeTra.cIntrPagoImpFiscal)(File.ReadAllText(ProgramSettings.ProgramInfo.Nombre_Programa & "_TarjetasPagoImprFisc"))
        Assert.Equal({"7 BICENTENARIO Banco Bicentenario", "8 ZELLE Pago Zelle"}, saved.liPag.Select(Function(x) $"{x.Nro} {x.CodIP} {x.Descrip}"))
    End Sub

    ''' <summary>FrmClientes (Costa Rica) lists the client the caller names; the selected one, edited in its fields, is saved to SACLIE.</summary>
    <Fact>
    Public Sub ClientEditedInTheFormIsSaved()
        Dim c = PrinterConfig()
        c.CodPais = "CR"
        Setup(c, "INSERT INTO SACLIE (CodClie, Descrip, Rif, TipoCli, Direc1) VALUES ('C1', 'CLIENTE UNO', 'J1', 0, 'CALLE 1')")
        Dim f As FrmClientes = MyProject.Forms.FrmClientes
        f.sCodClie = "C1"
        Using Watch(Of Form)(Nothing)
            ShowDialogAnd(f, Sub()
                                 Assert.Equal(1, f.dgvClientes.RowCount)
                                 f.dgvClientes.Rows(0).Selected = True
                                 f.txDirec1.Text = "CALLE 2"
                                 f.txDirec1.DataBindings("Text").WriteValue()
                                 Ctl(f, "btActualizarCliente").PerformClick()
                             End Sub)
        End Using
        Assert.Equal("CALLE 2", SharedServices.ConnectorPrimary.Tabla("SELECT Direc1 FROM SACLIE WHERE CodClie = 'C1'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A first start (no saved settings) opens FrmConf: the settings panel starts on the default station, whose query lists
    ''' the ERP's stations (APPSALTO, its station active), and Guardar after choosing country, maker, branch and port stores
    ''' settings that ConfigStore loads back. The maker's serial is not read (its code is a placeholder: no driver), so the
    ''' port check asks for the serial; the pending-documents question is answered Yes (keep them).
    ''' </summary>
    <Fact>
    Public Sub FirstStartSettingsChosenInTheDialogAreSavedAndLoadBack()
        Setup(Nothing, "INSERT INTO SACONF (CodSucu, Descrip, idFiscal) VALUES ('Configuracion', 'EMPRESA', 'J000000001')",
              "INSERT INTO SASUCURSAL VALUES ('00001', 'Principal', NULL), ('00002', 'Norte', NULL)",
              "INSERT INTO APPSALTO (APP, LETRA, Codigo, ""Estación"", Act) VALUES ('SP', 'A', '001', 'Caja 1', 1)",
              "INSERT INTO SAFACT (CodSucu, TipoFac, NumeroD, OrdenZ, codmodel) VALUES ('00002', 'A', '5', 'PRINT', '001')")
        Dim chosen As String() = Nothing
        Using Watch(Of Form)(Nothing)
            Dim conf As FrmConf = MyProject.Forms.FrmConf
            ShowDialogAnd(conf, Sub()
                                    Dim p = DirectCast(conf.SideNavPanelConfiguracion.Controls(0), FrmPanelConfiguracion)
                                    Assert.Equal({"001"}, p.dgEstaciones.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
                                    Choose(p.cbPais, 0)
                                    Choose(p.cbProveedorFiscal, 0)
                                    Choose(p.cbSASUCURSAL, 1)
                                    ' The port list holds the machine's serial ports (none on some machines); Ctrl + double click on its label
                                    ' (PuertosMouseDown) puts "NET" there instead, as here.
                                    p.cbPuertos.DataSource = New List(Of String) From {"NET"}
                                    Choose(p.cbPuertos, 0)
                                    chosen = {CStr(p.cbPais.SelectedValue), CStr(p.cbProveedorFiscal.SelectedValue), p.cbPuertos.Text}
                                    p.btGuardar.PerformClick()
                                End Sub)
        End Using
        Dim saved = ConfigStore.LoadConfig()
        Assert.True(saved.Save)
        Assert.Equal(chosen, {saved.CodPais, saved.CodFabricante, saved.Puerto})
        Assert.Equal("00002", saved.CodSucu)
        Assert.Equal({"001"}, saved.CodEsta)
    End Sub

    ''' <summary>
    ''' FrmVerificarID (key V / button of FrmPpal) looks the RUC up at the Panamanian provider (WS.getDatosFiscales -> 008's
    ''' HKAFEL on stubs/EInvoicePA) and shows the taxpayer, or the provider's message for an unknown RUC.
    ''' </summary>
    <Fact>
    Public Sub VerifyIdShowsTheTaxpayerTheProviderFindsOrItsMessage()
        Using srv As New EInvoicePA.EInvoicePAServer(47623)
            srv.Registry("155596713-2-2015") = New EInvoicePA.RucInfo With {.Ruc = "155596713-2-2015", .Dv = "59", .RazonSocial = "COMERCIAL ISTMO"}
            Dim f As FrmVerificarID = MyProject.Forms.FrmVerificarID
            f.oAConf = New CydeTra.cConfig With {.oFactElec = New CydeTra.cFacturacionElectronica With {.Proveedor = "CYTAVIA-PAN", .Testeo = True, .Credenciales = New List(Of String) From {"tok", "clave"}}}
            Dim shown As New List(Of String)
            ShowDialogAnd(f, Sub()
                                 For Each sRuc In {"155596713-2-2015", "8-888-8"}
                                     f.IdTextBox.Text = sRuc
                                     f.btBus.PerformClick()
                                     shown.Add($"{f.lbDescrip.Text}|{f.IdValueLabel.Text}|{f.lbInfo.Text}")
                                 Next
                             End Sub)
            Assert.Equal({"COMERCIAL ISTMO|155596713-2-2015|Afiliado FE SI Consulta realizada", "error||RUC 8-888-8 no existe"}, shown)
        End Using
    End Sub

    ''' <summary>
    ''' A format package dropped on the settings opens FrmCargarFormato (FormatName, oRTMInfo), whose invoice button stores the
    ''' template beside it in SBMREP (ADRTM.putFormatos); a package without its template is reported as missing.
    ''' </summary>
    <Fact>
    Public Sub DroppedFormatIsStoredAsTheInvoiceTemplateOrReportedMissing()
        Setup(PrinterConfig())
        File.WriteAllText(Path.Combine(_dir, "Factura.rtm"), "RTM-FACTURA")
        Dim shown As New List(Of String)
        For Each sPaquete In {"Factura.msix", "Nota.msix"}
            Dim x As New FileInfo(Path.Combine(_dir, sPaquete))
            File.WriteAllText(x.FullName, "")
            Dim f As FrmCargarFormato = MyProject.Forms.FrmCargarFormato
            f.FormatName = x.FullName
            f.oRTMInfo = x
            ShowDialogAnd(f, Sub()
                                 f.btProbarFactura.PerformClick()
                                 shown.Add(Toasts(f).Split("|"c)(0))
                             End Sub)
        Next
        Assert.EndsWith("RTM 0Cargue del archivo en memori RTM exitosa.", shown(0))
        Assert.EndsWith("RTM 2El archivo RTM especificado no existe en el directorio, reverifíquelo.", shown(1))
        Assert.Equal("RTM-FACTURA", Text.Encoding.ASCII.GetString(SharedServices.ConnectorPrimary.Tabla("SELECT Template FROM SBMREP WHERE Codigo = '9000603'").Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' The pending documents screen (FrmTransPendientes, opened by FrmPpal with its loaded config) lists the ERP's pending
    ''' documents, not the printed one; the void of its row menu (offered for maker TF) reads the selected row, marks
    ''' that document's application record (Apps) inactive and says so.
    ''' </summary>
    <Fact>
    Public Sub PendingScreenListsThePendingDocumentsAndVoidsTheSelectedOne()
        Dim c = PrinterConfig()
        c.CodFabricante = "TF"
        Setup(c, "INSERT INTO SAFACT (NroUnico, CodSucu, TipoFac, CodTUsua, NumeroD, FechaE, Descrip, MtoTotal, REFERE, ORDENL, OrdenZ, codmodel) VALUES
                  (7, '00001', 'FA', 'FA', '100', date('now'), 'CLIENTE UNO', 50, '" & c.CodPais & "', '', '     ', '001'),
                  (8, '00001', 'FA', 'FA', '101', date('now'), 'CLIENTE DOS', 70, '" & c.CodPais & "', '', '     ', '001'),
                  (9, '00001', 'FA', 'FA', '99', date('now'), 'CLIENTE UNO', 30, '" & c.CodPais & "', '', 'PRINT', '001')",
              "INSERT INTO Apps (nrounico, codsucu) VALUES (7, '00001'), (8, '00001')")
        ' FrmPpal_Load creates the error-log folder that the screen's Load empties.
        Directory.CreateDirectory(FiscalGlobals.ErrorLogPath)
        Dim f As FrmTransPendientes = MyProject.Forms.FrmTransPendientes
        f.oaConfig = ConfigStore.LoadConfig()
        Dim listed As String() = Nothing, toast As String = Nothing
        Using Watch(Of Form)(Nothing)
            ShowDialogAnd(f, Sub()
                                 listed = f.dgBus.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Numero").Value)).ToArray()
                                 ' A right click selects the row under the cursor only and shows its menu, whose Anular runs this.
                                 f.dgBus.ClearSelection()
                                 f.dgBus.Rows(1).Selected = True
                                 f.GetType().GetMethod("oMenuItemAnular_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
                                 toast = Toasts(f)
                             End Sub)
        End Using
        Assert.Equal({"100", "101"}, listed)
        Assert.Equal("Anulacion realizada con exito", toast)
        Assert.Equal({"", "SERIAL_INACTIVO"}, SharedServices.ConnectorPrimary.Tabla("SELECT update03 FROM Apps ORDER BY nrounico").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub
End Class
