' Runs the main window of a spooler that sends transactions to a fiscal printer or an
' electronic-invoicing backend, and shows its status. Load prepares folders, the database and the
' configuration, and EstadoSpooler opens the printer, checks the licence and can start the cycle.
' The Timer starts BGW, whose pass prints queued non-fiscal payments, sends pending documents and
' runs station commands. Its completion starts bgwgetEstadoFiscal, which collects status into
' oEstado off the UI thread; that worker's completion writes the labels and either re-enables the
' Timer or ends the cycle. The caption of btContinuar ("Iniciar Spooler", "Finalizar Spooler",
' "Cancelando envío...") acts as the run state that most handlers check, together with
' FiscalGlobals.SpoolerRunning.
Imports DevComponents.DotNetBar
Imports System.IO
Imports TalteRex
Imports System.Globalization
Imports CydeTra
Imports TalteRex.Extensiones
Imports App

Public Class FrmPpal
  ''' <summary>
  ''' Both background workers and all button handlers read this instance. It is replaced by
  ''' ConfigStore.LoadConfig in Load, Shown and CargarSupervisar.
  ''' </summary>
  Private oConfig As New cConfig
  ''' <summary>
  ''' Filled by bgwgetEstadoFiscal_DoWork on a worker thread and read by its RunWorkerCompleted on
  ''' the UI thread, so the worker never touches controls. The same instance is reused between
  ''' refreshes, so Topes keeps its last value while Supervisar is off.
  ''' </summary>
  Private oEstado As New cEstado

  ''' <summary>
  ''' Set in Load from the SACONF record, only for a configured station that is not a supervisor.
  ''' </summary>
  Private nIdVersionSoft As Integer = 0
  ''' <summary>
  ''' When True, FormClosing closes the printer and the splash form without asking and without
  ''' checking the run state.
  ''' </summary>
  Private Supervisor As Boolean = False
  ''' <summary>
  ''' BGW_DoWork compares its last digit with the last digit of the current minute and raises it by
  ''' 2 on each match, so the reset runs once and then waits for the next even digit. Example: at 0,
  ''' a pass at minute 30 matches and the value becomes 2. The next match is at a minute ending in
  ''' 2, then 4, 6 and 8, and 10 brings the digit back to 0.
  ''' </summary>
  Private contEstadoImpresora As Int16 = 0
  ''' <summary>
  ''' When True, the first document of the next database pass waits before it is sent. It is set
  ''' True on start and after re-login, and cleared after that wait.
  ''' </summary>
  Private bFirstRun As Boolean = True
  ''' <summary>
  ''' Base wait in milliseconds for the first-run pause. EnviarDocumentosAlServidor divides it by 5
  ''' or by 2 depending on how many documents are queued.
  ''' </summary>
  Private conLoopDoc As Integer = 10000

#Region "[ CIERRE DEL FORMULARIO ]"
  ''' <summary>
  ''' The btContinuar caption decides whether closing is allowed. Only the idle caption "Iniciar
  ''' Spooler" lets the user confirm and exit; otherwise the close is cancelled with a message.
  ''' Supervisor mode skips both the question and the check.
  ''' </summary>
  Private Sub FrmPpal_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If Not Supervisor Then
      If Me.btContinuar.Text = "Iniciar Spooler" Then
        ' The Timer is paused while the question is open so a tick cannot start a pass meanwhile.
        ' It is restored to its earlier state whichever answer is given.
        Dim bTimerActivo As Boolean = Me.Timer.Enabled
        Me.Timer.Enabled = False
        Dim opt As MsgBoxResult = MsgBox("¿Realmente desea salir?", MsgBoxStyle.YesNo, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
        If opt = MsgBoxResult.Yes Then
          PrinterDispatcher.ClosePrinter(oConfig)
          My.Forms.frm_Splash.Close()
        Else
          e.Cancel = True
        End If
        Me.Timer.Enabled = bTimerActivo
      Else
        ' This branch also covers the "Cancelando envío..." caption, so the window cannot close
        ' until the cycle has fully stopped and the caption is back to "Iniciar Spooler".
        e.Cancel = True
        MsgBox("Debe ''Finalizar Spooler'' antes de salir de la aplicación", MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
      End If
    Else
      Dim sLimpiar As String = PrinterDispatcher.ClosePrinter(oConfig)
      My.Forms.frm_Splash.Close()
    End If
  End Sub

#End Region


#Region "[ CARGAR EL FORMULARIO ]"

  ''' <summary>
  ''' Does the same as the C key: it acts only while idle, then runs re-login and reload.
  ''' </summary>
  Private Sub SettingsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SettingsButtonClick
    CargarSupervisar()
  End Sub

  ''' <summary>
  ''' Order matters. Culture and colours come first, then folders, the database connection and the
  ''' schema upgrade, and only then the configuration, whose queries need the connection. A failure
  ''' in the first block closes the splash form, but Load still goes on to load the configuration.
  ''' </summary>
  Private Sub FrmPpal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    ' CurrentCulture belongs to the current thread only; the worker methods set it again on their
    ' own threads.
    System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(cMoneda.CodMoneda)
    Me.BackColor = Color.FromArgb(43, 87, 154)
    Icon = Resources2.Icon
    FiscalGlobals.StartTime = Now
    Me.SettingsButtonVisible = True
    With Me
      btReporteX.Visible = True
      btReporteZ.Visible = True
    End With

    lbNuevaVersion.Text = ""
    lbEstacionD.Text = "ESTACIÓN"
    CambiarModo()

    Try
      ' Only sets the banner text; no update is applied here.
      Dim oConsultarVersion As cURLFecha = Archivos.getDateAppInfoHF
      If oConsultarVersion.Actualizar Then
        lbNuevaVersion.Text = String.Format("NUEVA VERSIÓN DE {0} ENCONTRADA {1} . Presione el botón 'reiniciar' para aplicar la actualización desde el ''Winstore''.", ProgramSettings.ProgramInfo.sNombre, oConsultarVersion.Fecha)
      End If

      ' The existence checks only guard CreateDirectory. Every folder except ErrorLogPath and
      ' ScratchFolder is placed under Application.StartupPath.
      If Not IO.Directory.Exists(FiscalGlobals.ErrorLogPath) Then
        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(FiscalGlobals.ErrorLogPath)
      End If

      Dim sCarpetaDocElec As String = $"{Application.StartupPath}\DocumentosFacturar"

      If Not IO.Directory.Exists(sCarpetaDocElec) Then
        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(sCarpetaDocElec)
      End If

      Dim sCarpetaDocElecEnviados As String = $"{Application.StartupPath}\DocumentosEnviados"

      If Not IO.Directory.Exists(sCarpetaDocElecEnviados) Then
        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(sCarpetaDocElecEnviados)
      End If

      Dim sCarpetaLog As String = $"{Application.StartupPath}\Logs"

      If Not IO.Directory.Exists(sCarpetaLog) Then
        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(sCarpetaLog)
      End If

      If Not IO.Directory.Exists(FiscalGlobals.ScratchFolder) Then
        Dim dir As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(FiscalGlobals.ScratchFolder)
      End If
      ' The connection must be open before DatabaseUpgrader and any SpoolerQueries call.
      ' LastResponse, set next, is the version text shown in every message box title of this form.
      SharedServices.ConnectorPrimary.Conexion()
      DatabaseUpgrader.Upgrade()

      FiscalGlobals.LastResponse = SharedServices.ConnectorPrimary.getVersionProgramaCompleta(ProgramSettings.ProgramInfo)
      ADHibrid.syncTotalApp_IFTrans()
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"{ex.Message}-{ex.StackTrace}")
      Dim sLimpiar = MsgBox($"Ocurrió un error al Validar Versión: {ex.Message}", MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
      My.Forms.frm_Splash.Close()
    End Try

    ' The attachments button starts hidden and is shown only when electronic invoicing (oFactElec)
    ' is configured.
    Try : Me.btAdjuntos.Visible = False
      oConfig = ConfigStore.LoadConfig()
      ' Save marks a configured spooler. When it is False, the labels are blanked here and Shown
      ' then opens FrmConf.
      If oConfig.Save Then
        ' DevMode is a string compared literally with "False", so any other text, including other
        ' casing, skips this block. When the block runs, audit is enabled and CarpetasDevMode
        ' deletes the existing error logs.
        If oConfig.DevMode = "False" Then
          FiscalGlobals.AuditEnabled = True
          lbDevMode.Visible = FiscalGlobals.AuditEnabled
          CarpetasDevMode()
        End If
        oConfig.LImp = FiscalCatalog.getLImprimir(oConfig, True)

        ' A supervisor configuration skips EstadoSpooler here, because Shown hides this form and
        ' opens FrmControl instead.
        If Not oConfig.EstaSuper Then
          EstadoSpooler()
          nIdVersionSoft = SpoolerQueries.getSACONF().idVersion
        End If

        If oConfig.UsarOtraFuenteDatos Then lbEstacionD.Text = $"DOCUMENTOS"

        If oConfig.oFactElec IsNot Nothing Then
          Me.btAdjuntos.Visible = True
          Me.lbUltFact.Cursor = Cursors.Hand
          ' The extra e-mail table for electronic invoices is created only for country codes "16"
          ' and "245".
          Select Case oConfig.CodPais
            Case "16", "245"
              Dim oTabla As Object = ADFEL.crearTablaAdicionalEmailFEL()
          End Select
        End If

        ' A missing data source makes the null-conditional chain give Nothing, which matches no
        ' case. So only SQL and FDB sources turn on the file dropping handled in FrmPpal_DragDrop.
        Select Case oConfig?.oOtraFuenteDatos?.FuenteDatos
          Case "SQL", "FDB"
            Me.AllowDrop = True
        End Select
      Else
        Dim Mensaje As String = "Su Spooler no está ""Configurado"""
        Me.lbEmpre.Text = Mensaje
        Me.lbSerial.Text = ""
        Me.lbEstacion.Text = ""
        Me.lbSucursal.Text = ""
        Me.lbUltFact.Text = ""
        Me.lbUltNC.Text = ""
        Me.lbNoNotificarError.Text = ""
        Me.lbEstado.Text = Mensaje
        Me.lbEstado.ForeColor = Color.Red
        Me.btContinuar.Text = "Iniciar Spooler"
      End If
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"{ex.Message}-{ex.StackTrace}")
      Dim sLimpiar = MsgBox($"Ocurrió un error al Cargar Configuración Spooler: {ex.Message}", MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
    End Try
  End Sub

#Region "[ MODO DATAVIEW ]"
  ''' <summary>
  ''' Runs after Load, once the form is visible. An unconfigured spooler gets the modal
  ''' configuration dialog, after which the configuration is reloaded and EstadoSpooler runs. For a
  ''' supervisor the main form is hidden, and Shown stays blocked until FrmControl closes.
  ''' </summary>
  Private Sub FrmPpal_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    Try
      If Not oConfig.Save Then
        My.Forms.FrmConf.ShowDialog()
        oConfig = ConfigStore.LoadConfig()
        EstadoSpooler()
      End If
      If oConfig.EstaSuper Then
        Me.Hide()
        My.Forms.FrmControl.ShowDialog()
      End If
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"{ex.Message} {ex.StackTrace}")
      Dim sLimpiar = MsgBox(ex.Message, MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
    End Try
    CicloLoopABD()
  End Sub

  Private Sub CicloLoopABD()
    Try
    Catch ex As Exception
      Debug.Print(ex.Message)
    End Try
  End Sub

  Private Sub lbEstacionD_Click(sender As Object, e As EventArgs) Handles lbEstacionD.Click
    CicloLoopABD()
  End Sub

#End Region

#End Region
#Region "[ TIMER ]"
  ''' <summary>
  ''' iCant records the step reached, so the logged line tells which step threw; a failure in
  ''' getMaxSt, for example, logs with a leading 2. The branch lookup has its own Try, so a missing
  ''' table only changes the label and the later steps still run.
  ''' </summary>
  Sub ValidarDocumentosPendientes(Optional sActualizarBD As Boolean = True)
    Dim iCant As Short = 0
    Try
      iCant = 1
      Dim sumliValMontoTopes As Decimal = 0
      Try
        Dim sucursales As List(Of cSASUCURSAL) = SpoolerQueries.getSASUCURSAL
        If sucursales.Count > 0 Then
          ' FirstOrDefault with ?. gives Nothing when no branch matches the configured code, and
          ' the label then falls back to the code itself.
          Dim sucursal = sucursales.Where(Function(f) f.CodSucu = oConfig.CodSucu).FirstOrDefault()?.Descrip
          Me.lbSucursal.Text = If(sucursal IsNot Nothing, sucursal, $"{oConfig.CodSucu}")
        Else
          Me.lbSucursal.Text = $"{oConfig.CodSucu}"
        End If
      Catch ex As Exception
        Me.lbSucursal.Text = $"{oConfig.CodSucu} -No existe tabla en BD."
      End Try
      iCant = 2
      oConfig.MaxSt = FiscalCatalog.getMaxSt(FiscalGlobals.PrinterModel, oConfig)
      iCant = 3
      ' Daily limits are refreshed only when supervision is on, and lbARZA and lbTopes are shown
      ' or hidden to match.
      If oConfig.Supervisar Then
        sumliValMontoTopes = PrinterDispatcher.GetAccumulatedIf(oConfig, NameOf(oConfig.topesIF))
        oConfig.topesIF = FiscalCatalog.getTopes(FiscalGlobals.PrinterModel, oConfig)
      End If
      iCant = 4
      ' EstadoSpooler passes False on its first call, before the licence is checked, so no status
      ' refresh starts then. Its later True call starts it.
      If sActualizarBD Then EnviarLISTAIVA()
      iCant = 5
      Me.lbARZA.Visible = oConfig.Supervisar
      Me.lbTopes.Visible = oConfig.Supervisar
      iCant = 6
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"{iCant} {ex.Message} {ex.StackTrace}")
      MsgBox($"Ocurrió al preparar para envío. {ex.Message}", MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
    End Try
  End Sub
#End Region
#Region "[ ENVIAR TRANss ]"
  ''' <summary>
  ''' Runs on the BGW thread, before EnviarDocumentosAlServidor. Each queued payment record becomes
  ''' one non-fiscal print made of the Text of its detail lines. The method goes through the whole
  ''' list without checking SpoolerRunning, so a stop request takes effect only in the next method.
  ''' </summary>
  Private Sub EnviarPCMDSIF()
    System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(cMoneda.CodMoneda)
    Timer.Enabled = False
    Dim hpago As List(Of cTaVPOSAdmin) = ADVPos.getTaVPOSAdmin
    Dim cont As Integer = 0
    For Each p In hpago
      cont += 1
      Dim dets As List(Of cTaVPOSAdminDet) = ADVPos.getTaVPOSAdminDet(p.Id)
      Dim lsDetSIF = dets.Select(Function(f) f.Text).ToList
      PrinterDispatcher.PrintNoFiscalList(oConfig, lsDetSIF)

      ' Only the text is used: BGW_ProgressChanged copies UserState into lbEstado on the UI
      ' thread. The percentage is always 0.
      BGW.ReportProgress(0, $"({cont} de {hpago.Count}) Pagos enviados Spooler 2")
    Next
  End Sub

  ''' <summary>
  ''' A right click on the status bar while idle opens FiscalGlobals.BaseDirectory in Explorer
  ''' without waiting for it.
  ''' </summary>
  Private Sub Status_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Status.MouseClick
    If Me.btContinuar.Text = "Iniciar Spooler" And Not FiscalGlobals.SpoolerRunning And e.Button = MouseButtons.Right Then
      Dim iRes As Integer = Shell(String.Format("explorer ""{0}""", FiscalGlobals.BaseDirectory), AppWinStyle.NormalFocus, False, -1)
    End If
  End Sub
  ''' <summary>
  ''' Runs on the BGW thread. Documents come from the database when no spool folders exist, or
  ''' otherwise from JSON and MOV files in the spool input folder. In either case, commands queued
  ''' for this station are carried out afterwards.
  ''' </summary>
  Private Sub EnviarDocumentosAlServidor()
    System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(cMoneda.CodMoneda)
    Timer.Enabled = False
    ' Audit errors are written to the database before any document of this pass is sent.
    SpoolerQueries.putAuditErrorDB()
    Dim iCont As Integer = 0

    If Not FiscalGlobals.SpoolFoldersExist Then
      Dim hdocs As List(Of cTransERP) = ADHibrid.getHDoc(oConfig, New cTransaccion)
      For Each oTransERP As cTransERP In hdocs
        iCont += 1
        BGW.ReportProgress(0, $"Enviando{If(IsNothing(oConfig.oFactElec), "", " Y Accediendo a Datalle")}: Documento N° {iCont} de {hdocs.Count}")
        ' First-run wait with conLoopDoc at 10000: 3 documents wait 2000 ms, 5 documents wait 5000
        ' ms and 20 documents wait 10000 ms. Only the worker thread sleeps, so the window stays
        ' responsive.
        If bFirstRun Then
          Dim imCantDoc = hdocs.Count
          Dim iTime As Double = conLoopDoc
          Select Case imCantDoc
            Case Is <= 3 : iTime = conLoopDoc / 5
            Case Is <= 7 : iTime = conLoopDoc / 2
            Case Else : iTime = conLoopDoc
          End Select
          System.Threading.Thread.Sleep(CInt(iTime))
          bFirstRun = False
        End If
        ' With DetenerEnvioTransPendientes set, any pending document clears SpoolerRunning. That ends
        ' this loop at the next line and stops the Timer cycle after the status refresh.
        If oConfig.DetenerEnvioTransPendientes Then
          Dim iDocs = SpoolerQueries.getDocPendientes(oConfig)
          If iDocs > 0 Then FiscalGlobals.SpoolerRunning = False
        End If
        If Not FiscalGlobals.SpoolerRunning Then Exit For 'Terminar el loop  
        ' Each document is passed with the current configuration, and ProcessTransaction gets
        ' False as its second argument for every document here.
        Dim oCydeTra As New cCydeTra With {.oConfig = oConfig, .oTransERP = oTransERP}
        Dim lsVal = FiscalGlobals.ProcessTransaction(oCydeTra, False)
      Next
    Else
      ' EndsWith is case-sensitive here, so only lower-case ".json" and ".mov" names are picked.
      ' This branch never checks SpoolerRunning, so every listed file is sent in the same pass.
      Dim lsFiles = Directory.EnumerateFiles(FiscalGlobals.SpoolInputFolder, "*.*").Where(Function(w) w.EndsWith(".json") Or w.EndsWith(".mov")).ToList
      For Each sDoc As String In lsFiles
        iCont += 1
        JSON.subPrintJson(oConfig, sDoc)
        Debug.Print(sDoc)
        BGW.ReportProgress(0, $"Enviando{If(IsNothing(oConfig.oFactElec), "", " Y Accediendo a Datalle")}: Documento N° {iCont} de {lsFiles.Count}")
      Next
    End If

    ' An empty Estacion skips command handling. "FP" prints an X report, and "AUDITAR" records the
    ' audit time before printing a Z report. Any other command is ignored, but delCmdControl still
    ' runs after every command.
    If oConfig.Estacion.Length > 0 Then
      Dim lsCmd As List(Of cControlIF) = SpoolerQueries.getControlIFPut(oConfig.Estacion)
      For Each cmd As cControlIF In lsCmd
        Select Case cmd.Comando
          Case "FP"
            PrinterDispatcher.PrintXReport(oConfig)
          Case "AUDITAR"
            SpoolerQueries.spPostAuditIF(Now)
            PrinterDispatcher.PrintZReport(oConfig)
        End Select
        SpoolerQueries.delCmdControl(oConfig.Estacion)
      Next
    End If
  End Sub

  ''' <summary>
  ''' The IsBusy check keeps passes from overlapping; a tick that arrives during a pass is dropped,
  ''' not queued.
  ''' </summary>
  Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
    CProg.IsRunning = True
    If Not Me.BGW.IsBusy Then Me.BGW.RunWorkerAsync()
  End Sub
  ''' <summary>
  ''' Runs off the UI thread. Sending happens only when the printer status is one of the listed
  ''' codes, compared as text, so "4" would not match "04". On any other status nothing is sent, and
  ''' the Timer, which is not turned off in that case, keeps ticking.
  ''' </summary>
  Private Sub BGW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
    Dim oEstadoImpresora As cEstadoImpresora = PrinterDispatcher.GetPrinterStatus(oConfig)

    Select Case oEstadoImpresora.EstadoNumero
      Case "0", "12", "04", "05" 'Estado de la impresora Fiscal Preparada
        EnviarPCMDSIF()
        EnviarDocumentosAlServidor()
      Case Else
    End Select

    ' Example: with contEstadoImpresora at 4, a pass at a minute ending in 4 matches and the value
    ' becomes 6, so the next reset waits for a minute ending in 6.
    If Strings.Right(CStr(Me.contEstadoImpresora), 1) = Strings.Right(CStr(Now.Minute), 1) Then
      ' bVFact is Nothing when oFactElec is Nothing, and an If on a Nothing Boolean? takes the
      ' False path. So the reset runs only with NoNotificarError on, at least one credential and
      ' no other data source.
      Dim bVFact As Boolean? = oConfig.oFactElec?.Credenciales.Count > 0
      Dim bVNotif As Boolean? = If(oConfig.NoNotificarError, bVFact, False)
      bVNotif = If(oConfig.UsarOtraFuenteDatos = False, bVNotif, False)
      If bVNotif Then
        Dim iReset As Short = SpoolerQueries.putResetNoEnviada(oConfig.CodSucu)
      End If
      Me.contEstadoImpresora += 2
    End If
  End Sub
  ''' <summary>
  ''' Runs on the UI thread after each pass. DateDiff counts the hour boundaries crossed since
  ''' StartTime, so a start at 08:50 gives 12 at 20:05. The licence is rechecked only when the count
  ''' equals 12, and StartTime is then reset so the next check comes 12 hours later.
  ''' </summary>
  Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
    System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(cMoneda.CodMoneda)
    Dim iHoras As Short = CShort(DateDiff(DateInterval.Hour, FiscalGlobals.StartTime, Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
    If iHoras = 12 Then
      SharedServices.TextLogger.TXTLogJson("Alerta: Validar Licencia")
      FiscalGlobals.StartTime = Now
      LicenciasFiscales(False)
      SharedServices.TextLogger.TXTLogJson($"Licencia Status: Error? {SharedServices.LicenseResponse.Error}, DiasLic={SharedServices.LicenseResponse.DiasLicencia}, VersDemo={SharedServices.LicenseResponse.IsDemo}")
    End If
    ' This call keeps the cycle going: the status refresh it starts decides, in its completion,
    ' whether the Timer is turned back on.
    EnviarLISTAIVA()
  End Sub

  ''' <summary>
  ''' Sets CProg.IsRunning again on every progress message, as Timer_Tick does.
  ''' </summary>
  Private Sub BGW_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW.ProgressChanged
    CProg.IsRunning = True
    lbEstado.Text = CStr(e.UserState)
  End Sub

#End Region
#Region "[ THREDEADS ]"
  ''' <summary>
  ''' Starts the status refresh only when none is running. If one is running, the request is dropped
  ''' and that refresh's own completion applies the state.
  ''' </summary>
  Private Sub EnviarLISTAIVA()
    If Not bgwgetEstadoFiscal.IsBusy Then bgwgetEstadoFiscal.RunWorkerAsync()
  End Sub
  ''' <summary>
  ''' On a worker thread, reads the last invoice and credit note through a template with TipoFac
  ''' "FP", then the pending count and the printer status. Under supervision it also reads the
  ''' accumulated amount against the daily maximum. Everything goes into oEstado for the completion
  ''' handler.
  ''' </summary>
  Private Sub bgwgetEstadoFiscal_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwgetEstadoFiscal.DoWork
    Dim ov As New cTransERP With {.TipoFac = "FP"}
    Dim oFactura As cTransERP = PrinterDispatcher.GetLastTransaction(oConfig, ov)
    Dim oNotCredito As cTransERP = PrinterDispatcher.GetLastCreditNote(oConfig, ov)

    ' With electronic invoicing the number is followed by " de " and the document date as
    ' dd/MM/yyyy; otherwise only the number is shown.
    oEstado.UltFact = oFactura.NumeroD & If(IsNothing(oConfig.oFactElec), "", $" de {oFactura.FechaE.ToString("dd/MM/yyyy")}")
    oEstado.UltNC = oNotCredito.NumeroD & If(IsNothing(oConfig.oFactElec), "", $" de {oNotCredito.FechaE.ToString("dd/MM/yyyy")}")

    oEstado.DocPendientes = CInt(SpoolerQueries.getDocPendientes(oConfig))
    Dim oEstadoImpresora As cEstadoImpresora = PrinterDispatcher.GetPrinterStatus(oConfig)
    oEstado.Estado = oEstadoImpresora.EstadoDescripcion
    oEstado.EstadoNumero = oEstadoImpresora.EstadoNumero
    If (oConfig.Supervisar) Then
      Dim montoMaxDiario As Decimal = PrinterDispatcher.GetAccumulatedIf(oConfig, NameOf(oConfig.topesIF))
      ' Shown as "accumulated / MaxZ", with both values formatted by stNum.
      oEstado.Topes = $"{montoMaxDiario.stNum} / {oConfig.topesIF.MaxZ.stNum}"
    End If
  End Sub
  ''' <summary>
  ''' On the UI thread, copies oEstado into the labels. It then either ends the cycle and restores
  ''' the idle buttons, or turns the Timer back on.
  ''' </summary>
  Private Sub bgwgetEstadoFiscal_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwgetEstadoFiscal.RunWorkerCompleted
    lbUltFact.Text = oEstado.UltFact
    lbUltNC.Text = oEstado.UltNC
    lbDocumentosPendientes.Text = oEstado.DocPendientes.ToString
    lbDocumentosPendientes.ForeColor = If(oEstado.DocPendientes <> 0, Color.Red, Color.Black)
    ' The two notices are appended one after the other, so both can appear together on one label.
    lbNoNotificarError.Text = If(oConfig.DetenerEnvioTransPendientes = False, "", "DETENIDO :: ENVÍO DE TRANSACCIONES ::")
    lbNoNotificarError.Text += If(oConfig.NoNotificarError = False, "", "NO NOTIFICAR ERRORES @ SUTGERENTE")
    lbNoNotificarError.ForeColor = Color.FromArgb(255, 96, 2)

    btClientes.Visible = False
    ' The printer status is shown only with a licence of more than 0 days and a serial of at least
    ' 10 characters, or whenever electronic invoicing is configured. Otherwise the label shows, in
    ' red, either the expired-licence text or the awaiting-activation text.
    If (SharedServices.LicenseResponse.DiasLicencia > 0 And FiscalGlobals.NoModel.Length >= 10) Or Not IsNothing(oConfig.oFactElec) Then
      lbEstado.Text = oEstado.Estado
      lbEstado.ForeColor = If(oEstado.EstadoNumero = "0", Color.Black, Color.Red)
    Else
      If SharedServices.LicenseResponse.DiasLicencia <= 0 And FiscalGlobals.NoModel.Length >= 10 Then
        oEstado.Estado = $"Su Licencia SpoolerData se encuentra Vencida desde {SharedServices.LicenseResponse.DiasLicencia} días."
      ElseIf FiscalGlobals.NoModel.Length < 10 Then
        oEstado.Estado = $"Para registrar Spooler Transacciones en Puerto: {oConfig.Puerto}, Serial: {FiscalGlobals.NoModel} aguarde activación. Comuníquese con su Proveedor."
      End If
      lbEstado.Text = oEstado.Estado
      lbEstado.ForeColor = Color.Red
    End If
    LbProg.Text = "".PadLeft(50, " "c)
    If oConfig.Supervisar Then
      lbTopes.Text = oEstado.Topes
    End If

    'Validar si esta trabajando o no para habilitar el botón de Continuar
    If Not FiscalGlobals.SpoolerRunning Then
      ' The hand cursor appears only when the pending count is above 0, since only then does
      ' clicking open the pending list.
      lbDocumentosPendientes.Cursor = If(CInt(lbDocumentosPendientes.Text) > 0, Cursors.Hand, Cursors.Default)
      lbStatus.Cursor = Cursors.Hand
      ' With SpoolerRunning False the cycle ends here. The Timer stays off, and the button goes back
      ' to "Iniciar Spooler" and is enabled below.
      CProg.IsRunning = False : Timer.Enabled = False
      ' A view station with a station code keeps every print action hidden. Other stations get
      ' their buttons by mode: fiscal printer or electronic invoicing.
      If oConfig.EstaView And oConfig.Estacion.Length > 0 Then
        Me.btReporteX.Visible = False
        Me.btReporteZ.Visible = False
        Me.btImprimirNoFiscal.Visible = False
        Me.btImprimirDocumentosPendientes.Visible = False
        Me.btReImprimir.Visible = False
      Else
        If IsNothing(oConfig.oFactElec) Then
          Me.btReporteX.Visible = True
          Me.btReporteZ.Visible = True
          Me.btImprimirNoFiscal.Visible = True
          Me.btReImprimir.Visible = True
        Else
          If Not oConfig.UsarOtraFuenteDatos Then
            Me.btClientes.Visible = True
          End If
        End If

        Me.btImprimirDocumentosPendientes.Visible = True
        If oConfig.UsarOtraFuenteDatos Or Not IsNothing(oConfig.oFactElec) Then
          Me.btBuscarTransaccion.Visible = True
        End If

        ' This Select runs after the one above, so SQL and FDB sources hide the search button even
        ' when it was just shown.
        Select Case oConfig?.oOtraFuenteDatos?.FuenteDatos
          Case "SQL", "FDB"
            Me.btBuscarTransaccion.Visible = False
        End Select

        Select Case oConfig?.oOtraFuenteDatos?.FuenteDatos
          Case "QBO"
            Me.btConectarQBO.Visible = True
        End Select

        Select Case oConfig?.CodPais
          Case "16"
            Me.btVerificarID.Visible = True
        End Select

      End If
      Me.btContinuar.Text = "Iniciar Spooler"
      Me.btContinuar.Enabled = True
    Else
      ' This is the only place the Timer is turned back on after a pass. EnviarPCMDSIF and
      ' EnviarDocumentosAlServidor turn it off, so each pass schedules the next one only while
      ' SpoolerRunning stays True.
      Timer.Enabled = True
      Me.btContinuar.Text = "Finalizar Spooler"
    End If
  End Sub
#End Region

#Region "[ DragEnter & DragDrop ]"
  ''' <summary>
  ''' Only file drops get the Copy effect. For other data the effect stays None, and no drop is
  ''' delivered.
  ''' </summary>
  Private Sub FrmPpal_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
    If e.Data.GetDataPresent(DataFormats.FileDrop) Then
      e.Effect = DragDropEffects.Copy
    End If
  End Sub
  ''' <summary>
  ''' Each dropped file is handled by its upper-cased extension. JSON files whose name contains
  ''' IniApp are printed, XML files open an import dialog chosen by data source, and anything else
  ''' is skipped. The Try surrounds the loop, so an error stops the remaining files.
  ''' </summary>
  Private Sub FrmPpal_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
    Dim MyFiles() As String
    Dim i As Int32
    MyFiles = e.Data.GetData(DataFormats.FileDrop)
    i = 0
    Try
      For Each sDocIni In MyFiles
        Dim oFile As New FileInfo(sDocIni)
        Select Case UCase(oFile.Extension.ToUpper)
          Case ".JSON"
            ' A JSON file without IniApp in its name falls out of the Select and is ignored.
            If oFile.Name.Contains(ProgramSettings.ProgramInfo.IniApp) Then
              JSON.subPrintJson(oConfig, sDocIni)
              Continue For
            End If
          Case ".XML"
            Dim sFilePath As String = oFile.FullName
            Dim lsDocCol As New List(Of cEncabezado)

            Select Case oConfig?.oOtraFuenteDatos?.FuenteDatos
              Case "FDB"
                ' For FDB, each header in the XML gets its own modal FrmExcel, shown one after
                ' another with the same file and that header's type and number.
                lsDocCol = ADAPIEXPAN.getEncabezados(sFilePath)
                For Each det In lsDocCol
                  i += 1
                  ' My.Forms keeps one default instance, so its properties are set again before
                  ' each ShowDialog.
                  My.Forms.FrmExcel.oeConfig = oConfig
                  My.Forms.FrmExcel.oFileInfo = oFile
                  My.Forms.FrmExcel.sTipo = det.Tipo
                  My.Forms.FrmExcel.sNumero = det.Numero
                  My.Forms.FrmExcel.sTrans = $"Archivo '{i}' de {lsDocCol.Count}"
                  Dim dr As DialogResult = My.Forms.FrmExcel.ShowDialog()
                Next : Continue For 'End File Loop

              Case "SQL"
                ' For SQL, the whole file goes to a single FrmExcelZenlaFen dialog.
                My.Forms.FrmExcelZenlaFen.oeConfig = oConfig
                My.Forms.FrmExcelZenlaFen.oFileInfo = oFile
                Dim dr As DialogResult = My.Forms.FrmExcelZenlaFen.ShowDialog()
            End Select
            Continue For
        End Select
      Next
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"Ocurrió al buscar Documentos. {ex.Message} ...PROCESO. {ex.Message}-{ex.StackTrace}")
      Dim sLimpiar = MsgBox("Ocurrió al buscar Documentos.", MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
    End Try
  End Sub
#End Region

  ''' <summary>
  ''' The caption decides the action. "Finalizar Spooler" only clears SpoolerRunning and disables
  ''' the button: the running pass stops at its next document, and the status refresh later restores
  ''' the caption and the button. "Cancelando envío..." is ignored, and "Iniciar Spooler" falls
  ''' through to the start below.
  ''' </summary>
  Private Sub btContinuar_Click(sender As Object, e As EventArgs) Handles btContinuar.Click
    Select Case Me.btContinuar.Text
      Case "Finalizar Spooler"
        Me.btContinuar.Text = "Cancelando envío..."
        Me.btContinuar.Enabled = False
        FiscalGlobals.SpoolerRunning = False
        Return
      Case "Iniciar Spooler"
      Case Else
        Return
    End Select
    Dim aFuentes As String() = {"FDB", "SQL"}
    ' Reset so that the first database pass after this start waits according to the queue size.
    bFirstRun = True
    ' For FDB and SQL sources SpoolerRunning starts False, so the Timer runs one pass and the cycle
    ' stops when the status refresh sees the flag. These are the same sources for which Load turns
    ' on file dropping.
    FiscalGlobals.SpoolerRunning = Not aFuentes.Contains(oConfig?.oOtraFuenteDatos?.FuenteDatos)
    Me.lbDocumentosPendientes.Cursor = Cursors.Default
    Me.lbStatus.Cursor = Cursors.Default
    ' Action buttons stay hidden while running; bgwgetEstadoFiscal_RunWorkerCompleted shows them
    ' again when the cycle stops.
    Me.btReporteX.Visible = False
    Me.btImprimirNoFiscal.Visible = False
    Me.btReporteZ.Visible = False
    Me.btImprimirDocumentosPendientes.Visible = False
    Me.btClientes.Visible = False
    Me.btReImprimir.Visible = False
    Me.btReImprimir.Visible = False
    Me.btConectarQBO.Visible = False
    Me.btBuscarTransaccion.Visible = False
    Me.btVerificarID.Visible = False
    Me.btContinuar.Text = "Finalizar Spooler"
    ' The first tick starts BGW. From then on, each pass re-enables the Timer through the status
    ' refresh.
    Timer.Enabled = True
  End Sub

  Private Sub btReporteX_Click(sender As Object, e As EventArgs) Handles btReporteX.Click
    Select Case oConfig.CodFabricante
      ' For "01", FrmReporteX opens in place of the printed X report.
      Case "01"
        My.Forms.FrmReporteX.oaConfig = oConfig
        My.Forms.FrmReporteX.Show()
        Return
    End Select
    Imprimir_RepX()
  End Sub

  ''' <summary>
  ''' The form is disabled while the print call blocks the UI thread. For manufacturer "03" the
  ''' audit time is recorded first, as for the Z report and the AUDITAR command.
  ''' </summary>
  Private Sub Imprimir_RepX()
    Me.Enabled = False
    If oConfig.CodFabricante = "03" Then
      SpoolerQueries.spPostAuditIF(Now)
    End If
    PrinterDispatcher.PrintXReport(oConfig)
    Me.Enabled = True
  End Sub

  Private Sub btReporteZ_Click(sender As Object, e As EventArgs) Handles btReporteZ.Click
    imprimirReporteZ()
  End Sub

  ''' <summary>
  ''' Asks before printing, and the status refresh runs whether or not the user confirms.
  ''' </summary>
  Private Sub imprimirReporteZ()
    Dim opt As MsgBoxResult = MsgBox($"¿Desea imprimir reporte Z?", MsgBoxStyle.YesNo, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
    If opt = MsgBoxResult.Yes Then
      If oConfig.CodFabricante = "03" Then SpoolerQueries.spPostAuditIF(Now)
      PrinterDispatcher.PrintZReport(oConfig)
    End If
    EnviarLISTAIVA()
  End Sub

  Private Sub btImprimirNoFiscal_Click(sender As Object, e As EventArgs) Handles btImprimirNoFiscal.Click
    PrinterDispatcher.PrintNoFiscal(oConfig)
  End Sub

  Private Sub btImprimirDocumentosPendientes_Click(sender As Object, e As EventArgs) Handles btImprimirDocumentosPendientes.Click
    ImprimirDocPendientes()
  End Sub

  Private Sub btClientes_Click(sender As Object, e As EventArgs) Handles btClientes.Click
    Dim dr As DialogResult = My.Forms.FrmClientes.ShowDialog()
  End Sub

  Private Sub lbDocumentosPendientes_Click(sender As Object, e As EventArgs) Handles lbDocumentosPendientes.Click
    ImprimirDocPendientes()
  End Sub

  ''' <summary>
  ''' Needs Ctrl alone, since ModifierKeys must equal Keys.Control, and an idle spooler. The
  ''' adjustment form receives the serial from the label.
  ''' </summary>
  Private Sub lbEstacion_DoubleClick(sender As Object, e As EventArgs) Handles lbEstacion.DoubleClick
    If Me.btContinuar.Text = "Iniciar Spooler" Then
      If ModifierKeys = Keys.Control Then
        My.Forms.FrmAjusteIF.sNumeroP = Me.lbSerial.Text
        My.Forms.FrmAjusteIF.Show()
      End If
    End If
  End Sub
  ''' <summary>
  ''' A plain double-click shows the company name and turns audit and file dropping off, even for
  ''' SQL and FDB sources where Load turned dropping on. With Ctrl held it shows the build date,
  ''' turns both on and clears the logs.
  ''' </summary>
  Private Sub lbEmpre_DoubleClick(sender As Object, e As EventArgs) Handles lbEmpre.DoubleClick
    Me.lbEmpre.Text = SharedServices.LicenseResponse.RazonSocial
    FiscalGlobals.AuditEnabled = False
    Me.AllowDrop = False

    If ModifierKeys = Keys.Control Then
      Dim sFechaPublicacion As DateTime = BuildInfo.getBuildDateTime
      Me.lbEmpre.Text = $"Devmode...  Publicado: '{sFechaPublicacion}'"
      FiscalGlobals.AuditEnabled = True
      Me.AllowDrop = True
      CarpetasDevMode()
    End If
  End Sub
  ''' <summary>
  ''' Deletes every file directly inside ErrorLogPath but not its subfolders, then the log file.
  ''' "Logs\log.log" is a relative path, so it is resolved against the current directory, not the
  ''' Application.StartupPath used in Load.
  ''' </summary>
  Private Shared Sub CarpetasDevMode()
    Dim di As New DirectoryInfo(FiscalGlobals.ErrorLogPath)
    For Each fi As FileInfo In di.GetFiles()
      fi.Delete()
    Next fi

    Dim TXTLog As String = "Logs\log.log"
    If File.Exists(TXTLog) Then File.Delete(TXTLog)
  End Sub
  ''' <summary>
  ''' Acts only while idle. It re-registers the licence with sending on, copies the licence to the
  ''' clipboard, and shows the holder, licence, expiry and remaining days.
  ''' </summary>
  Private Sub lbStatus_Click(sender As Object, e As EventArgs) Handles lbStatus.Click
    If Me.btContinuar.Text = "Iniciar Spooler" Then
      LicenciasFiscales(True)
      Clipboard.Clear()
      Clipboard.SetText(SharedServices.LicenseResponse.Licencia)
      Dim sLicencia As String = String.Format("Razón Social: {0}{1}Licencia: {2}{3}Vencimiento: {4}{5}Días de licencia: {6}{7}{8}", SharedServices.LicenseResponse.RazonSocial, vbNewLine, SharedServices.LicenseResponse.Licencia, vbNewLine, SharedServices.LicenseResponse.FechaVenc, vbNewLine, SharedServices.LicenseResponse.DiasLicencia, vbNewLine, vbNewLine)
      Dim opt As MsgBoxResult = MsgBox(sLicencia, MsgBoxStyle.OkOnly, "Licencia")
    End If
  End Sub

  ''' <summary>
  ''' Clipboard errors are swallowed.
  ''' </summary>
  Private Sub lbSerial_DoubleClick(sender As Object, e As EventArgs) Handles lbSerial.DoubleClick
    Try
      Clipboard.Clear()
      Clipboard.SetText(FiscalGlobals.NoModel)
    Catch ex As Exception
    End Try
  End Sub

  Private Sub lbEstado_Click(sender As Object, e As EventArgs) Handles lbEstado.Click
    Try
      Select Case Me.btContinuar.Text
        Case "Iniciar Spooler"
          Dim sProveedor As String = oConfig.oFactElec?.Proveedor
      End Select
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"{ex.Message} {ex.StackTrace}")
    End Try
  End Sub

  Private Sub FrmPpal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    Dim bListo As Boolean = Me.btContinuar.Text = "Iniciar Spooler"
    Select Case e.KeyValue
      Case Keys.B
        If Me.btContinuar.Text = "Iniciar Spooler" And Not FiscalGlobals.SpoolerRunning Then
          My.Forms.FrmBuscarTransaccion.oConfig = oConfig
          Dim dr As DialogResult = My.Forms.FrmBuscarTransaccion.ShowDialog()
        End If
      Case Keys.C
        CargarSupervisar()
      Case Keys.I
        ImprimirDocPendientes()
      Case Keys.P
        If Me.btContinuar.Enabled Then Me.btContinuar.PerformClick()
      Case Keys.X
        If Me.btContinuar.Text = "Iniciar Spooler" And Not FiscalGlobals.SpoolerRunning Then Imprimir_RepX()
      Case Keys.Z
        If Me.btContinuar.Text = "Iniciar Spooler" And Not FiscalGlobals.SpoolerRunning Then imprimirReporteZ()
      Case Keys.L
        If Me.btContinuar.Text = "Iniciar Spooler" And Not FiscalGlobals.SpoolerRunning Then
          Me.Cursor = Cursors.WaitCursor
          Try
            SharedServices.TextLogger.TXTLogVer()
          Catch ex As Exception
          End Try
          Me.Cursor = Cursors.Default
        End If
      Case Keys.V
        If Me.btContinuar.Text = "Iniciar Spooler" And Not FiscalGlobals.SpoolerRunning Then
          My.Forms.FrmVerificarID.oAConf = oConfig
          Dim dr As DialogResult = My.Forms.FrmVerificarID.ShowDialog()
          Me.Cursor = Cursors.Default
        End If
    End Select
  End Sub

  ''' <summary>
  ''' Acts only while idle. The printer is closed and the Timer stopped before the login dialog.
  ''' Afterwards the configuration is reloaded, and EstadoSpooler reopens the printer and may start
  ''' the spooler again.
  ''' </summary>
  Private Sub CargarSupervisar()
    If Me.btContinuar.Text = "Iniciar Spooler" Then
      Dim sCerrar As String = PrinterDispatcher.ClosePrinter(oConfig)
      Timer.Enabled = False
      Me.btContinuar.Enabled = False
      Dim dr As DialogResult = My.Forms.FrmLogin.ShowDialog()
      CambiarModo()
      oConfig = ConfigStore.LoadConfig()
      EstadoSpooler()
      bFirstRun = True
    End If
  End Sub

  ''' <summary>
  ''' Resets the window to the idle state. For a configured spooler it then opens the printer and
  ''' reads licence data, and with a valid licence it starts the cycle; otherwise it leaves a red
  ''' message and stays idle. Called from Load, Shown and CargarSupervisar.
  ''' </summary>
  Public Sub EstadoSpooler()
    Try
      Me.lbEstado.ForeColor = Color.Red
      Me.btReporteX.Visible = False
      Me.btImprimirNoFiscal.Visible = False
      Me.btReporteZ.Visible = False
      Me.btReImprimir.Visible = False
      Me.btImprimirDocumentosPendientes.Visible = False
      Me.btBuscarTransaccion.Visible = False
      Me.btConectarQBO.Visible = False
      Me.btContinuar.Text = "Iniciar Spooler"
      If Not oConfig.Save Then
        Me.lbEstado.Text = "Su Spooler no está ""Configurado"""
      Else
        If oConfig.EstaSuper Then My.Forms.frm_Splash.Close()
        ' The station label shows CodEstaSQL without quotes. For another data source it shows that
        ' source's catalogue description instead, which is Nothing when the code is not listed.
        Me.lbEstacion.Text = oConfig.CodEstaSQL.deleteQuotes()
        If oConfig.UsarOtraFuenteDatos Then
          If oConfig?.oOtraFuenteDatos?.FuenteDatos.Length > 0 Then
            Me.lbEstacion.Text = FiscalCatalog.getFuentesDatos().Where(Function(f) f.Cod = oConfig?.oOtraFuenteDatos?.FuenteDatos).FirstOrDefault()?.Descrip
          End If
        End If
        Dim sAbrir As String = PrinterDispatcher.OpenPrinter(oConfig)
        ValidarDocumentosPendientes(False)
        LicenciasFiscales(False)
        ' And binds tighter than Or, so this reads (days > 0 And serial of 10 or more) Or
        ' (electronic invoicing And days > 0). Example: 30 days with a 6-character serial starts
        ' only when oFactElec is set.
        If SharedServices.LicenseResponse.DiasLicencia > 0 And FiscalGlobals.NoModel.Length >= 10 Or Not IsNothing(oConfig.oFactElec) And SharedServices.LicenseResponse.DiasLicencia > 0 Then
          Me.lbEstado.ForeColor = Color.Black
          Me.btContinuar.Enabled = True
          ValidarDocumentosPendientes(True)
          Me.btContinuar.Enabled = True
          ' A valid licence starts the spooler directly. ValidarDocumentosPendientes(True) above
          ' started the status refresh, and its completion runs on the UI thread after this method
          ' returns. It therefore sees the SpoolerRunning set below and turns the Timer on.
          Me.btContinuar.Text = "Finalizar Spooler"
          Dim aFuentes As String() = {"FDB", "SQL"}
          FiscalGlobals.SpoolerRunning = Not aFuentes.Contains(oConfig?.oOtraFuenteDatos?.FuenteDatos)
          ' Manufacturer "02" shows a single last-document label. For every other manufacturer,
          ' the X and Z buttons stay hidden while running and come back when the cycle stops.
          Select Case oConfig.CodFabricante
            Case "02"
              Me.lbUltFactD.Text = "ÚLTIMO DOC."
              Me.lbUltNC.Visible = False
              Me.lbUltNCD.Visible = False
            Case Else
              Me.btReporteX.Visible = False
              Me.btReporteZ.Visible = False
          End Select
          ' Country "58" with electronic invoicing uses the same single-document labels.
          If oConfig.CodPais = "58" AndAlso oConfig.oFactElec IsNot Nothing Then
            Me.lbUltFactD.Text = "ÚLTIMO DOC."
            Me.lbUltNC.Visible = False
            Me.lbUltNCD.Visible = False
          End If
          Me.lbSerialD.Text = If(oConfig.oFactElec IsNot Nothing, "NIT", "SERIAL")
          If oConfig.EstaView And oConfig.Estacion.Length > 0 Then
            Me.btReporteX.Visible = False
            Me.btImprimirNoFiscal.Visible = False
            Me.btReporteZ.Visible = False
            Me.btImprimirDocumentosPendientes.Visible = False
          End If
        ElseIf SharedServices.LicenseResponse.DiasLicencia <= 0 And FiscalGlobals.NoModel.Length >= 10 Or Not IsNothing(oConfig.oFactElec) And SharedServices.LicenseResponse.DiasLicencia < 0 Then
          Me.lbEstado.Text = $"Su Licencia SpoolerData se encuentra Vencida desde {SharedServices.LicenseResponse.DiasLicencia} días."
        ElseIf FiscalGlobals.NoModel.Length < 10 And IsNothing(oConfig.oFactElec) Then
          Me.lbEstado.Text = $"Para registrar Spooler Transacciones en Puerto: {oConfig.Puerto} aguarde activación. Comuníquese con su Proveedor."
        End If
      End If
    Catch ex As Exception
      SharedServices.TextLogger.TXTLogJson($"{ex.Message} {ex.StackTrace}")
      MsgBox($"Ocurrió un error al validar el estado del Spooler: {ex.Message}", MsgBoxStyle.OkOnly, $"{ProgramSettings.ProgramInfo.sNombre}-{FiscalGlobals.LastResponse}")
    End Try
  End Sub

  ''' <summary>
  ''' Opens the pending list only when the label shows more than 0 and the spooler is idle with the
  ''' button enabled. It then refreshes the status so the count reflects what was done.
  ''' </summary>
  Private Sub ImprimirDocPendientes()
    If CInt(Me.lbDocumentosPendientes.Text) > 0 And Me.btContinuar.Text = "Iniciar Spooler" And Me.btContinuar.Enabled Then
      My.Forms.FrmTransPendientes.oaConfig = oConfig
      Dim iResul As DialogResult = My.Forms.FrmTransPendientes.ShowDialog()
      EnviarLISTAIVA()
    End If
  End Sub

  Private Sub btReImprimir_Click(sender As Object, e As EventArgs) Handles btReImprimir.Click
    ' Reprinting requires the configuration flag; without it, a toast shows for 4000 ms at the
    ' bottom centre.
    If oConfig.ReImpTransaccion Then
      My.Forms.FrmReImprimir.oaConfig = oConfig
      My.Forms.FrmReImprimir.ShowDialog()
    Else
      Dim msg = "Debe habilitar la opción en configuración ""Reimpresión de comprobantes activa""."
      Dim nt As IntPtr = ToastNotification.Show(Me, msg, 4000, eToastPosition.BottomCenter)
    End If
  End Sub

  ''' <summary>
  ''' Registers the licence, then fills the company, serial and status labels from
  ''' SharedServices.LicenseResponse. bEnviar is passed straight to LicenseSetup.RegisterLicense.
  ''' </summary>
  Private Sub LicenciasFiscales(Optional bEnviar As Boolean = False)
    LicenseSetup.RegisterLicense(oConfig, bEnviar)

    ' Falls back to 100 when DatosCompletos is Nothing.
    Dim iMontoCarac As Integer? = If(SharedServices.LicenseResponse.DatosCompletos IsNot Nothing, SharedServices.LicenseResponse.DatosCompletos.Length, 100)
    Me.lbEmpre.Text = SharedServices.LicenseResponse.RazonSocial
    Me.lbSerial.Text = PrinterDispatcher.GetSerialNumber(oConfig)
    Me.lbStatus.Text = "Mensaje".PadRight((iMontoCarac + 15).Value)
    Me.lbStatus.Text = SharedServices.LicenseResponse.DatosCompletos
  End Sub
  ''' <summary>
  ''' Sets white text for the blue background chosen in Load. Called from Load and again after
  ''' login.
  ''' </summary>
  Private Sub CambiarModo()
    Me.lbEmpre.ForeColor = Color.White
    Me.lbSerialD.ForeColor = Color.White
    Me.lbEstacionD.ForeColor = Color.White

    Me.lbEstacion.ForeColor = Color.White
    Me.lbSerial.ForeColor = Color.White
    Me.lbDevMode.ForeColor = Color.White
    Me.pb.BackColor = Color.White

    Me.lbUltFactD.BackColor = Color.White
    Me.lbUltFactD.ForeColor = Color.Black

    Me.ForeColor = Color.White
  End Sub

  Private Sub btBuscarTransaccion_Click(sender As Object, e As EventArgs) Handles btBuscarTransaccion.Click
    My.Forms.FrmBuscarTransaccion.oConfig = oConfig
    Dim dr As DialogResult = My.Forms.FrmBuscarTransaccion.ShowDialog()
  End Sub

  Private Sub btVerificarID_Click(sender As Object, e As EventArgs) Handles btVerificarID.Click
    My.Forms.FrmVerificarID.oAConf = oConfig
    Dim dr As DialogResult = My.Forms.FrmVerificarID.ShowDialog()
  End Sub

  ''' <summary>
  ''' A Nothing licence gives a Nothing length, and comparing Nothing with 10 is not True, so that
  ''' case also shows the message.
  ''' </summary>
  Private Sub btConectarQBO_Click(sender As Object, e As EventArgs) Handles btConectarQBO.Click
    Dim iLargoLicencia As Integer? = SharedServices.LicenseResponse?.Licencia?.Length
    If iLargoLicencia > 10 Then
      ADAPIQBO.postAuthorizationApp(ProgramSettings.ProgramInfo.ID_Programa, SharedServices.LicenseResponse.Licencia)
    Else
      MsgBox("Debe registrar su licencia para conectar la App QBO.", MsgBoxStyle.OkOnly, "Conectar App QBO")
    End If
  End Sub

  Private Sub btAdjuntos_Click(sender As Object, e As EventArgs) Handles btAdjuntos.Click
    getAdjuntos()
  End Sub

  Private Sub lbUltFact_Click(sender As Object, e As EventArgs) Handles lbUltFact.Click
    getAdjuntos()
  End Sub

  ''' <summary>
  ''' Shows FiscalGlobals.BaseDirectory in Explorer, the same folder the status-bar right click
  ''' opens.
  ''' </summary>
  Private Sub getAdjuntos()
    Dim iRes As Integer = Shell(String.Format("explorer ""{0}""", FiscalGlobals.BaseDirectory), AppWinStyle.NormalFocus, False, -1)
  End Sub

End Class
