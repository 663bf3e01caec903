Imports DevComponents.DotNetBar
Imports CydeTra

Public Class FrmPanelActualizacion
    ''' <summary>
    ''' Replaced in Load by the stored configuration; every handler reads this copy, so settings
    ''' changed elsewhere after the form loads are not seen until it is reopened.
    ''' </summary>
    Dim oConfig As New cConfig
    Dim oFe As New cAppFE
    ''' <summary>
    ''' Written by AppInfoHf_DoWork on the worker thread and read by AppInfoHf_RunWorkerCompleted on
    ''' the UI thread; it stays Nothing until the first run has finished.
    ''' </summary>
    Dim oAppInfo As cURLFecha
    ''' <summary>
    ''' These field initializers are replaced in Load by workers that have their handlers attached,
    ''' so the workers can only be started after Load has run.
    ''' </summary>
    Dim bgwAppInfoHf As New System.ComponentModel.BackgroundWorker
    Dim bgwTransPed As New System.ComponentModel.BackgroundWorker
    Dim bwgFE As New System.ComponentModel.BackgroundWorker

    Private Sub FrmPanelActualizacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        oConfig = App.ConfigStore.LoadConfig()
        lbxFlag.Visible = False
        lbFlag.Visible = False
        ' When the stored Save flag is False, the whole form is disabled and none of its buttons
        ' respond.
        Me.Enabled = oConfig.Save
        btnPrintConf.Visible = False

        If IsNothing(oConfig.oFactElec) Then
            btnPrintConf.Visible = True
        End If

        '20222612 switch comprabante FE x Tabla FE Migrada
        oFe = SpoolerQueries.getAppFE()
        ' Migration is offered only while ElectronicInvoiceId is not "Y"; any other value,
        ' including an empty one, leaves the button enabled.
        btMigrarFE.Enabled = If(oFe.ElectronicInvoiceId = "Y", False, True)

        '2023-08-08
        bgwAppInfoHf = New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
        AddHandler bgwAppInfoHf.DoWork, AddressOf AppInfoHf_DoWork
        AddHandler bgwAppInfoHf.RunWorkerCompleted, AddressOf AppInfoHf_RunWorkerCompleted

        bgwTransPed = New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
        AddHandler bgwTransPed.DoWork, AddressOf TransPed_DoWork
        AddHandler bgwTransPed.RunWorkerCompleted, AddressOf TransPed_RunWorkerCompleted
        '2023-11-06
        bwgFE = New System.ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
        AddHandler bwgFE.DoWork, AddressOf FE_DoWork
        AddHandler bwgFE.ProgressChanged, AddressOf FE_ProgressChanged
        AddHandler bwgFE.RunWorkerCompleted, AddressOf FE_RunWorkerCompleted

        ''2024-03
        btActualizarQR.Enabled = If(oConfig.oFactElec IsNot Nothing AndAlso oConfig.oFactElec?.TipoRepresentacionGrafica = "QR", True, False)

        '2024-03-16
        btBajarUpdate.Enabled = False
        ' Placeholder text that AppInfoHf_RunWorkerCompleted overwrites once the update check
        ' finishes.
        lbNuevaVersion.Text = "null"
        lbActualizarQR.Text = ""

        '20241208 Sagemultix 
        btTruncate.Enabled = oConfig.UsarOtraFuenteDatos
        btInsertTransDB.Enabled = False
        If oConfig.UsarOtraFuenteDatos Then
            btInsertTransDB.Enabled = If(oConfig.oOtraFuenteDatos.FuenteDatos = "SAGE_ODBC", True, False)
        End If

    End Sub

    Private Sub FrmPanelActualizacion_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The wait cursor is set here and restored at the end of AppInfoHf_RunWorkerCompleted, so
        ' it lasts for the whole background update check.
        Cursor.Current = Cursors.WaitCursor
        bgwAppInfoHf.RunWorkerAsync()
    End Sub

    Private Sub btIFTrans_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIFTrans.Click
        Dim DRes As DialogResult
        DRes = My.Forms.FrmIFTrans.ShowDialog
    End Sub

#Region "APP INFO HOSTFORWEB"
    Private Sub AppInfoHf_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        oAppInfo = Archivos.getDateAppInfoHF()
    End Sub
    Private Sub AppInfoHf_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Three outcomes: an update is flagged, so the new version date is shown; no update but a
        ' date later than 2 January 1979, so the label is cleared; otherwise the label reports
        ' that update information is still loading.
        If oAppInfo.Actualizar = True Then
            btBajarUpdate.Enabled = Me.Enabled
            lbNuevaVersion.Text = $"Nueva versión {oAppInfo.Fecha}"
            btBajarUpdate.Enabled = True
        Else
            If oAppInfo.Fecha > New Date(1979, 1, 2) Then
                lbNuevaVersion.Text = ""
                btBajarUpdate.Enabled = True
            Else
                lbNuevaVersion.Text = $"Cargando información de actualización..."
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btBajarUpdate_Click(sender As Object, e As EventArgs) Handles btBajarUpdate.Click

        ' The update request is saved to settings before the download starts, so it is kept even
        ' if the application closes during the download.
        App.SettingsAccessor.Settings.bUpdateApp = True
        App.SettingsAccessor.Settings.Save()
        ' Disabling the button prevents a second click from calling RunWorkerAsync while
        ' bgwTransPed is still busy, which the BackgroundWorker would reject with an exception.
        btBajarUpdate.Enabled = False
        lbNuevaVersion.Text = "Bajando actualización..."

        bgwTransPed.RunWorkerAsync()
      
    End Sub

    Private Sub TransPed_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' The local package folder is emptied before downloading, so afterwards it holds only the
        ' files fetched from the frontend URL.
        Dim sDirPkg As String = $"c:\Milavik\{App.FiscalGlobals.BaseDirectory}"
        Archivos.EliminarArchivosLocales(sDirPkg)
        Archivos.BajarArchivosDesdeURL(Constantes.URLS.URL_DLL_FRONTEND, sDirPkg)
    End Sub
    Private Sub TransPed_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        lbNuevaVersion.Text = ""

        Dim msg As String = $"Proceso de actualización finalizó. {vbNewLine}{vbNewLine}El Spooler se reiniciará para actualizar la siguiente versión."

        ' Defaults to No; only on Yes does the code open the package folder, end processes whose
        ' image name equals BaseDirectory with taskkill /f, and close the main form.
        Dim dRes As MsgBoxResult = MsgBox(msg, vbYesNo + vbDefaultButton2, App.ProgramSettings.ProgramInfo.Nombre_Programa)
        If dRes = vbYes Then
            Dim sDirPkg As String = $"c:\Milavik\{App.FiscalGlobals.BaseDirectory}"
            '20242606 llamar al Function solo aqui que estamos en single thread
            Shell($"explorer ""{sDirPkg}""", vbNormalFocus)
            Dim iVersionUpdate As Integer = Shell($"taskkill /f /im {App.FiscalGlobals.BaseDirectory}", vbNormalFocus)

            My.Forms.FrmPpal.Close()
        End If

    End Sub

#End Region

    Private Sub btnAnulPed_Click(sender As Object, e As EventArgs) Handles btnAnulPed.Click
        Dim lCodeEsta As New List(Of String)
        ' Station codes come from the active stations in SQL, plus the configured codes when an
        ' alternate data source is in use; duplicates are not removed.
        Dim lEstaciones As List(Of cEstacion) = SpoolerQueries.getEsta(oConfig.CodEstaSQL)

        lCodeEsta.AddRange(lEstaciones.Where(Function(x) x.Act = True).Select(Function(x) x.Codigo).ToList)

        If oConfig.UsarOtraFuenteDatos Then lCodeEsta.AddRange(oConfig.CodEsta)

        Dim msg As String = $"Para todas las transacciones pendientes las fecha de emisión será actualizada a fecha actual." & vbNewLine & "¿Desea continuar para ejecutar el Proceso?"
        Dim dRes As MsgBoxResult = MsgBox(msg, vbYesNo + vbDefaultButton2, App.ProgramSettings.ProgramInfo.Nombre_Programa)
        If dRes = vbYes Then
            ' With no station codes nothing is updated and no notification appears, even after the
            ' user answers Yes.
            If lCodeEsta.Count <> 0 Then
                ' A minimal configuration carrying only station and branch codes is passed, so the
                ' update query sees just those two values.
                Dim oConfigUpdateDB As New cConfig With {.CodEsta = lCodeEsta, .CodSucu = oConfig.CodSucu}
                SpoolerQueries.upFactErrorIF(oConfigUpdateDB)

                msg = $"Proceso ejecutado."
                ToastNotification.Show(Me,
                                   msg,
                                    4000)
            End If
        End If
    End Sub

    Private Sub btMigrarFE_Click(sender As Object, e As EventArgs) Handles btMigrarFE.Click

        '2023-12-06
        Dim registros As Integer = SpoolerQueries.putMigrarDatos(oFe)
        If registros > 0 Then
            Dim msg As String = $"Proceso ejecutado."
            ToastNotification.Show(Me,
                                   msg,
                                    4000)
        End If

    End Sub

    Private Sub btnPrintConf_Click(sender As Object, e As EventArgs) Handles btnPrintConf.Click
        ' Every printer action on this form follows the same sequence of OpenPrinter, one
        ' operation and ClosePrinter, using a configuration that copies only the manufacturer code
        ' and port.
        Dim oConfigGuardar As New cConfig With {.CodFabricante = oConfig.CodFabricante, .Puerto = oConfig.Puerto}
        Dim resp As String = App.PrinterDispatcher.OpenPrinter(oConfigGuardar)
        App.PrinterDispatcher.PrintConfiguration(oConfigGuardar)
        Dim s1 As String = App.PrinterDispatcher.ClosePrinter(oConfigGuardar)
    End Sub

    Private Sub btVerProgramacion_Click(sender As Object, e As EventArgs) Handles btVerProgramacion.Click
        Dim oConfigGuardar As New cConfig With {.CodFabricante = oConfig.CodFabricante, .Puerto = oConfig.Puerto}
        Dim s, sProgramacion As String
        Dim lProgramacion As List(Of String)

        s = App.PrinterDispatcher.OpenPrinter(oConfigGuardar)
        lProgramacion = App.PrinterDispatcher.GetFlagList(oConfigGuardar)
        sProgramacion = App.PrinterDispatcher.ClosePrinter(oConfigGuardar)

        If lProgramacion.Count > 0 Then

            lbxFlag.Items.Clear()
            lbxFlag.Visible = True
            lbxFlag.Items.AddRange(lProgramacion.ToArray)
            Dim sFlagFiscal As String = ""
            Dim sFlagNoFiscal As String = ""
            Dim sFlagEncFiscal As String = ""
            Dim sFlagEncNoFiscal As String = ""
            Dim sFlagCierres As String = ""
            Try
                ' In Like, "?" matches any single character and "*" any remainder, so
                ' "PROGRAMACION FLAG FISCAL 01" matches this pattern. First throws when nothing
                ' matches, and the Catch skips every later lookup, so one missing flag leaves it
                ' and all the flags after it empty.
                sFlagFiscal = lProgramacion.Where(Function(x) x Like "PROGRAMACION?FLAG FISCAL*").First
                sFlagNoFiscal = lProgramacion.Where(Function(x) x Like "PROGRAMACION?FLAG NOFISCAL*").First
                sFlagEncFiscal = lProgramacion.Where(Function(x) x Like "PROGRAMACION?FLAG PIE FISCAL*").First
                sFlagEncNoFiscal = lProgramacion.Where(Function(x) x Like "PROGRAMACION?FLAG PIE NOFISCAL*").First
                sFlagCierres = lProgramacion.Where(Function(x) x Like "PROGRAMACION?FLAG CIERRE FISCAL*").First
            Catch ex As Exception

            End Try
            lbFlag.Visible = True
            ' Example: with 12 lines whose fiscal line is "PROGRAMACION FLAG FISCAL 01", the label
            ' starts "Flag programados: 12   Fiscal: PROGRAMACION FLAG FISCAL 01".
            lbFlag.Text = $"Flag programados: {lProgramacion.Count}   Fiscal: {sFlagFiscal}   No Fiscal: {sFlagNoFiscal}   Encab:Fiscal: {sFlagEncFiscal}   Encab.No Fiscal: {sFlagEncNoFiscal}   Cierres: {sFlagCierres}"
        Else
            Dim msg As String = "No existe programación de Flags activos"
            ToastNotification.Show(Me, msg, 4000, eToastPosition.TopCenter)
        End If


    End Sub

    Private Sub btFlagPorDefecto_Click(sender As Object, e As EventArgs) Handles btFlagPorDefecto.Click
        Dim oConfigGuardar As New cConfig With {.CodFabricante = oConfig.CodFabricante, .Puerto = oConfig.Puerto}
        App.PrinterDispatcher.OpenPrinter(oConfigGuardar)
        App.PrinterDispatcher.SetDefaultFlag(oConfigGuardar)
        Dim s3 As String = App.PrinterDispatcher.ClosePrinter(oConfigGuardar)
    End Sub


#Region "2024-03-04 ALMACENAR QR TOTALAPP"
    Private Sub btActualizarQR_Click(sender As Object, e As EventArgs) Handles btActualizarQR.Click
        ' Disabled until FE_RunWorkerCompleted re-enables it, so the worker cannot be started
        ' again while it is busy.
        btActualizarQR.Enabled = False
        bwgFE.RunWorkerAsync()
    End Sub
    Private Sub FE_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim lOtros As List(Of cTransERP) = SpoolerQueries.getTotalApp_SAFACT_Imagen()

        Dim n As Int16 = 1
        For Each oOtrInfo In lOtros
            ' The percentage is always 0; the progress text goes in UserState, for example
            ' "calculando QR 3 de 10", and FE_ProgressChanged displays it.
            bwgFE.ReportProgress(0, $"calculando QR {n} de {lOtros.Count}")

            ' The stored response text in Notas10 is what getQR receives as its second argument.
            Dim oRespProv As New cRespProv With {.HaciendaRespuesta = oOtrInfo.Notas10}
            ' The record's client is replaced with a new one that carries only ID3, so getQR sees
            ' no other client data.
            Dim oClient As New cClient With {.ID3 = oOtrInfo.oClient.ID3}
            oOtrInfo.oClient = oClient

            Dim oCydeTra As New cCydeTra With {
                .oConfig = oConfig, .oTransERP = oOtrInfo, .oRespProv = oRespProv
            }

            Dim sQR As String = JalviMex.Datos.getQR(oCydeTra, oCydeTra.oRespProv.HaciendaRespuesta)
            n += 1

        Next
    End Sub
    Private Sub FE_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
        ' ProgressChanged is raised on the UI thread, so the label can be written directly here.
        lbActualizarQR.Text = e.UserState
    End Sub
    Private Sub FE_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Runs whether or not FE_DoWork finished without error, so the button always comes back
        ' and the same message is always shown.
        btActualizarQR.Enabled = True
        Dim msg As String = $"Proceso ejecutado."
        ToastNotification.Show(Me, msg, 4000, eToastPosition.TopCenter)
    End Sub
#End Region

    Private Sub btReset_Click(sender As Object, e As EventArgs) Handles btReset.Click
        Dim oConfigGuardar As New cConfig With {.CodFabricante = oConfig.CodFabricante, .Puerto = oConfig.Puerto}
        Dim sFN As String = oConfigGuardar.CodFabricante
        ' The empty Case lets the four listed manufacturer codes fall through to the reset; any
        ' other code shows a notice and leaves the printer untouched.
        Select Case sFN
            Case SpoolFisLib.tfhkaif.Thefactory, SpoolFisLib.tfhkaif.Tfhka, SpoolFisLib.tfhkaif.FiscalDatecsCom, SpoolFisLib.tfhkaif.BixlonCom
            Case Else
                Dim msgNF As String = "Flag de Fabricante a trabajar no son quemados para enviar CMD"
                ToastNotification.Show(Me,
                                       msgNF,
                                       4000, eToastPosition.TopCenter)
                Exit Sub
        End Select

        Dim s1 As String = App.PrinterDispatcher.OpenPrinter(oConfigGuardar)
        App.PrinterDispatcher.ResetPrinter(oConfigGuardar)
        Dim s3 As String = App.PrinterDispatcher.ClosePrinter(oConfigGuardar)
    End Sub

    Private Sub btLogs_Click(sender As Object, e As EventArgs) Handles btLogs.Click
        Try
            ' Any exception from opening the log viewer is swallowed, so the click then has no
            ' visible effect.
            App.SharedServices.TextLogger.TXTLogVer()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btTruncate_Click(sender As Object, e As EventArgs) Handles btTruncate.Click
        Dim msg As String = $""
        '20241202
        If oConfig.UsarOtraFuenteDatos Then
            ' The label is added to the warning only when an alternate data source is configured;
            ' otherwise the braces in the message are left empty.
            msg = $"(Sagemultix)."
        End If

        Dim dRes As MsgBoxResult = MsgBox($"ADVERTENCIA: {vbNewLine}¿Realmente desea truncar los registros {msg} del sistema? ", vbYesNo + vbCritical + vbQuestion + vbDefaultButton2, App.ProgramSettings.ProgramInfo.Nombre_Programa)
        If dRes = vbYes Then
            ' Log entries are written before and after the truncation, and the second one records
            ' whatever value truncateSAFACT returns.
            App.SharedServices.TextLogger.TXTLogJson("trans sujetas a migracion actualizar en sqllite....")


            Dim vResult As Object = SpoolerQueries.truncateSAFACT()
            App.SharedServices.TextLogger.TXTLogJson($"truncando result: {vResult}")

        End If


    End Sub

    Private Sub btInsertTransDB_Click(sender As Object, e As EventArgs) Handles btInsertTransDB.Click
        Dim msg As String = ""
        Dim num As Long = SpoolerQueries.getSafactNumeroTrans(oConfig)

        ' The ODBC import runs only while the spooler table reports zero transactions; if it
        ' already holds rows, nothing is fetched.
        If num = 0 Then

            Dim lTrans As List(Of SageOdbcGateway.cSGEncabezado)
            Try
                lTrans = SageOdbcGateway.getTransacciones(Now, oConfig)
            Catch ex As Exception
                ' getODBCtoTable has already logged and shown the ODBC error.
                Exit Sub
            End Try

            ' The count is read again so the notification reflects the table after the import, for
            ' example "Hay 5 transacciones en la DB de Spooler".
            num = SpoolerQueries.getSafactNumeroTrans(oConfig)

            If num > 0 Then
                msg = $"Hay {num} transacciones en la DB de Spooler"
            Else
                msg = $"No hay transacciones que deban procesarse"
            End If
            ToastNotification.Show(Me,
                                        msg,
                                        4000, eToastPosition.TopCenter)
        Else
            ToastNotification.Show(Me,
                                        msg,
                                        4000, eToastPosition.TopCenter)
        End If
    End Sub
    Private Sub btPrnReports_Click(sender As Object, e As EventArgs) Handles btPrnReports.Click
        Dim version As Integer = oConfig.VersionAnnual
        ' A VersionAnnual of 0 or below makes the button do nothing.
        If version > 0 Then
            Dim res As Int16 = WEBFILES.getPrnReports(version)
            Dim msg As String = ""
            ' Result 1 means success, -1 an execution error and -2 a structure error; any other
            ' value leaves msg empty, so an empty notification is shown.
            Select Case res
                Case 1
                    msg = "Estructura actualizada con la versión"
                Case -1
                    msg = $"Error al ejecutar la actualización de la versión {vbNewLine}"
                Case -2
                    msg = $"Hay error con la estructura, favor contactar con Centro de Servicios Ixnolor"
            End Select
            ToastNotification.Show(Me,
                                        msg,
                                        4000, eToastPosition.TopCenter)
        End If
    End Sub
    Private Sub picInfoPrnReports_Click(sender As Object, e As EventArgs) Handles picInfoPrnReports.Click
        Dim version As Integer = oConfig.VersionAnnual
        ' The status text comes from getPrnReportsEstado for the same VersionAnnual that
        ' btPrnReports_Click uses; unlike that handler, no check for a positive version is made
        ' here.
        Dim msg As String = WEBFILES.getPrnReportsEstado(version)

        Dim res As MsgBoxResult = MsgBox(msg, vbOKOnly, App.ProgramSettings.ProgramInfo.sNombre)
    End Sub

End Class
