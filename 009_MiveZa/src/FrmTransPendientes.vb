' Loads transaction documents (queried with ErrorIF set) into the dgBus grid and lets the user
' resend them, one selected row or every row, through a BackgroundWorker that hands each reloaded
' document to FiscalGlobals.ProcessTransaction. oaConfig and sEstaCmd are shared by the grid
' query, the resend keys and the menu actions, and the station is only applied when
' oaConfig.EstaSuper is set. Every resend path disables the form and sets CProg.IsRunning.
' RunWorkerCompleted later undoes both and reloads the grid. A right-click context menu adds
' reprocessing by provider control number, amount update and cancellation, and the ErrorLogPath
' folder is emptied on load and can be opened in Explorer.
Imports System.ComponentModel
Imports CydeTra
Imports TalteRex.Funciones
Imports DevComponents.DotNetBar
Imports App

Public Class FrmTransPendientes
    ''' <summary>
    ''' Station code that replaces the transaction's Estacion in every query and resend key, but
    ''' only when oaConfig.EstaSuper is True. It starts out empty.
    ''' </summary>
    Public sEstaCmd As String = ""
    Public oaConfig As New CydeTra.cConfig

    ''' <summary>
    ''' Deletes every file directly inside ErrorLogPath before the first grid load, so the audit
    ''' button later only finds files written during this session. Subfolders are left alone.
    ''' </summary>
    Private Sub Main_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.Icon

        'LImpiando Directorio OnLine
        Dim di As New IO.DirectoryInfo(IO.Path.Combine(FiscalGlobals.ErrorLogPath))
        Dim aryFi As IO.FileInfo() = di.GetFiles()
        Dim fi As IO.FileInfo
        For Each fi In aryFi
            fi.Delete()
        Next

        lbStatus.Text = SharedServices.LicenseResponse.DatosCompletos
        lbRespuestaError.Text = ""
        cargarGrid()

    End Sub

    Private Sub FrmTransPendientes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The button is shown only when no provider name is set or another data source is in
            ' use. Any exception from this evaluation is swallowed, which leaves the designer's
            ' visibility in place.
            Me.btActualizarClientes.Visible = Not (oaConfig.oFactElec?.Proveedor?.Length > 0 AndAlso Not oaConfig.UsarOtraFuenteDatos)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. getHDoc returns the documents, oTrans2ErrorIF turns them
    ''' into display objects, and the grid binds those. Clearing the selection afterwards means
    ''' reEnvio does nothing until the user picks a row. It runs on load, after each worker batch
    ''' and after a cancellation.
    ''' </summary>
    Sub cargarGrid()
        Dim oConfig As New cTransaccion With {.ErrorIF = True}

        If oaConfig.EstaSuper Then
            oConfig.Estacion = sEstaCmd
        End If

        Dim oLT As List(Of cTransERP) = ADHibrid.getHDoc(oaConfig, oConfig)
        Dim loQ As Object = trans.oTrans2ErrorIF(oLT, oaConfig)

        GridHelpers.BindFormattedGrid(dgBus, loQ)

        dgBus.ClearSelection()
    End Sub

    Private Sub Me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a single resend key from the first selected row and starts the worker. The form stays
    ''' disabled until bgw_RunWorkerCompleted re-enables it.
    ''' </summary>
    Private Sub reEnvio()
        If Me.dgBus.SelectedRows.Count = 0 Then Return

        Me.Enabled = False
        CProg.IsRunning = True
        Dim olT As New List(Of cTransaccion)
        Dim loSD As Object

        ' DataBoundItem is read late-bound, so the projected type from oTrans2ErrorIF must expose
        ' CodSucu, Tipo, Numero and nroInterno under exactly these names.
        loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem
        Dim lotrans As New cTransaccion

        lotrans.CodSucu = loSD.CodSucu
        lotrans.Tipo = loSD.Tipo
        lotrans.Numero = loSD.Numero
        lotrans.oNumero = loSD.nroInterno

        If oaConfig.EstaSuper Then
            lotrans.Estacion = sEstaCmd
        End If

        olT.Add(lotrans)

        bgw.RunWorkerAsync(olT)
    End Sub

    ''' <summary>
    ''' Queues every row of the bound data source, not just the selected one. For example, three
    ''' rows give three keys and progress texts from "Procesando 1 de 3" up to "Procesando 3 de 3".
    ''' </summary>
    Private Sub btnTodos_Click(sender As System.Object, e As System.EventArgs) Handles btnTodos.Click
        Me.Enabled = False
        CProg.IsRunning = True
        Dim loSD As Object
        Dim olT As New List(Of cTransaccion)

        For Each loSD In CType(Me.dgBus.DataSource, IEnumerable)
            Dim lotrans As New cTransaccion

            lotrans.CodSucu = loSD.CodSucu
            lotrans.Tipo = loSD.Tipo
            lotrans.Numero = loSD.Numero
            lotrans.oNumero = loSD.nroInterno

            If oaConfig.EstaSuper Then
                lotrans.Estacion = sEstaCmd
            End If

            olT.Add(lotrans)
        Next

        bgw.RunWorkerAsync(olT)
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. For each key it reloads the document and keeps only the first match.
    ''' An exception on any item, including First on an empty result, ends the whole batch, so later
    ''' items are not processed. The error is logged with its message and stack trace and shown with
    ''' LastResponse as the title.
    ''' </summary>
    Private Sub bgw_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        Try

            Dim ci As Integer = 1
            Dim olT As List(Of cTransaccion) = e.Argument

            For Each lt As cTransaccion In olT

                Dim olv As cTransERP = ADHibrid.getHDoc(oaConfig, lt).First
                olv.ReEnvio = True 'Agregado 20240613, por si en el json del documento viene un cId existente, siempre debe facturar con uno nuevo

                Dim ofe As New cCydeTra With {.oConfig = oaConfig, .oTransERP = olv}

                ' The percentage is always 0. The progress text goes out as UserState, but
                ' bgw_ProgressChanged ignores it.
                bgw.ReportProgress(0, String.Format("Procesando {0} de {1}", ci, olT.Count))
                FiscalGlobals.ProcessTransaction(ofe, False)

                ci += 1
            Next

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format("Metodo: bgw_DoWork Exception: '{0}' StackTrace: '{1}'", ex.Message, ex.StackTrace))
            MsgBox(ex.Message, , String.Format("{0}", FiscalGlobals.LastResponse))
        End Try
    End Sub

    Private Sub bgw_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
        CProg.IsRunning = True

    End Sub

    ''' <summary>
    ''' Runs after DoWork ends, even when a failure was caught there. It reloads the grid so resent
    ''' rows show their new state.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        CProg.IsRunning = False
        cargarGrid()
        lbRespuestaError.Text = ""
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' A first cell holding an empty string marks a row that is not resent. A cell that is Nothing
    ''' fails the AndAlso check, so that row goes to reEnvio. reEnvio acts on SelectedRows, not on
    ''' CurrentRow.
    ''' </summary>
    Private Sub dgBus_DoubleClick(sender As Object, e As EventArgs) Handles dgBus.DoubleClick
        Try
            If Me.dgBus.CurrentRow IsNot Nothing Then
                If dgBus.Item(0, Me.dgBus.CurrentRow.Index) IsNot Nothing Then
                    If dgBus.Item(0, Me.dgBus.CurrentRow.Index).Value IsNot Nothing AndAlso dgBus.Item(0, Me.dgBus.CurrentRow.Index).Value.ToString = "" Then
                        Me.dgBus.ClearSelection()
                    Else
                        reEnvio()
                    End If
                Else
                    Me.dgBus.ClearSelection()
                End If

            Else
                Me.dgBus.ClearSelection()
            End If
        Catch ex As Exception
            Me.dgBus.ClearSelection()
            Debug.Print(String.Format("Evento: DoubleClicK {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' The key is marked handled before resending so Enter isn't also passed on as a keypress.
    ''' </summary>
    Private Sub dgBus_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgBus.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            e.Handled = True

            reEnvio()
        End If
    End Sub

    ''' <summary>
    ''' When the current row's first cell is empty, focus jumps to the top-left cell and nothing
    ''' stays selected. Exceptions, such as having no current row, are ignored.
    ''' </summary>
    Private Sub dgBus_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgBus.KeyUp
        Try
            If dgBus.Item(0, Me.dgBus.CurrentRow.Index).Value = "" Then
                Me.dgBus.CurrentCell = dgBus.Item(0, 0)
                Me.dgBus.ClearSelection()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Right-clicking a row selects only that row and builds a new menu each time. "Reproceso" is
    ''' always added. "Actualizar Montos" appears only for Venezuela with oFactElec set, and
    ''' "Anular" only for the TradicionalGarnoVio manufacturer. The menu handlers later read the row
    ''' selected here.
    ''' </summary>
    Private Sub dgBus_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgBus.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim hti As DataGridView.HitTestInfo = Me.dgBus.HitTest(e.X, e.Y)

                If hti.RowIndex >= 0 AndAlso hti.RowIndex < Me.dgBus.Rows.Count Then
                    dgBus.ClearSelection()
                    dgBus.Rows(hti.RowIndex).Selected = True

                    Dim oContextMenu As New Windows.Forms.ContextMenu()
                    Dim oMenuItemRePro As New System.Windows.Forms.MenuItem("Reproceso")
                    AddHandler oMenuItemRePro.Click, AddressOf Me.oMenuItemRePro_Click
                    Dim j As Integer = oContextMenu.MenuItems.Add(oMenuItemRePro)

                    If oaConfig.oFactElec IsNot Nothing And oaConfig.CodPais = CydeTra.cPais.cPaiCodigo.Venezuela Then
                        Dim oMenuItemActualizarMontos As New System.Windows.Forms.MenuItem("Actualizar Montos")
                        AddHandler oMenuItemActualizarMontos.Click, AddressOf Me.oMenuItemMontosActualizar_Click
                        Dim k As Integer = oContextMenu.MenuItems.Add(oMenuItemActualizarMontos)

                    End If

                    If oaConfig.CodFabricante = CydeTra.cFabricante.TradicionalGarnoVio Then
                        Dim oMenuItemAnular As New System.Windows.Forms.MenuItem("Anular")
                        AddHandler oMenuItemAnular.Click, AddressOf Me.oMenuItemAnular_Click
                        Dim i As Integer = oContextMenu.MenuItems.Add(oMenuItemAnular)
                    End If

                    oContextMenu.Show(Me.dgBus, New Point(e.X, e.Y))

                End If

            End If
            ' Any click, left or right, copies the selected row's mensaje into the error label.
            If dgBus.SelectedRows.Count > 0 Then
                Dim loSD As Object
                loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem
                lbRespuestaError.Text = loSD.mensaje
            End If
        Catch ex As Exception
            Debug.Print(String.Format("Evento: Dg_MouseClick {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Writes oaConfig.MontoVerdadero for the selected row's branch, type and number. A toast
    ''' appears only when the call returns a positive count. The grid is not reloaded.
    ''' </summary>
    Private Sub oMenuItemMontosActualizar_Click(sender As Object, e As EventArgs)
        Dim vmontosVerdadero = oaConfig.MontoVerdadero

        Dim loSD As Object
        loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem

        Dim iResp As Integer = SpoolerQueries.putSafactMontoActualizar(loSD.CodSucu, loSD.Tipo, loSD.Numero, vmontosVerdadero)

        If iResp > 0 Then
            Dim tMensaje As String = $"Actualizacion realizada con exito"
            ToastNotification.Show(Me, tMensaje, 4000, eToastPosition.TopCenter)
        End If
    End Sub

    Private Sub oMenuItemAnular_Click(sender As Object, e As EventArgs)

        Dim loSD As Object
        loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem

        ' The question shows the type, number and attempt count. DefaultButton2 makes No the
        ' default answer.
        Dim sMensaje As String = String.Format("Desea realmente anular la Transaccion {0} {1}" & vbNewLine & "Intentos: {2}", loSD.Tipo, loSD.Numero, loSD.Intentos)

        Dim res As MsgBoxResult = MsgBox(sMensaje, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, ProgramSettings.ProgramInfo.sNombre)
        If res = MsgBoxResult.Yes Then


            ' Cancellation is keyed by nroInterno rather than by branch, type and number. The grid
            ' is reloaded after a Yes whatever the call returns.
            Dim iResp As Integer = SpoolerQueries.putAnularTransaccion(loSD.nroInterno)

            If iResp > 0 Then
                Dim tMensaje As String = $"Anulacion realizada con exito"
                ToastNotification.Show(Me, tMensaje, 4000, eToastPosition.TopCenter)
            End If

            cargarGrid()
        End If

    End Sub


    Private Sub oMenuItemRePro_Click(sender As Object, e As EventArgs)

        Dim oMenuItem As System.Windows.Forms.MenuItem = TryCast(sender, System.Windows.Forms.MenuItem)

        Dim loSD As Object
        loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem


        ' InputBox returns an empty string on Cancel, so cancelling falls into the invalid-number
        ' branch.
        Dim vNDoc As String = "Ingrese el numero control de la transaccion"
        Dim oTipo As String
        If loSD.Tipo = "FACT" Then
            oTipo = "la Factura"
        Else
            oTipo = "el Doc"
        End If

        Dim vNumControProv As String = InputBox(String.Format(vNDoc, oTipo, loSD.Numero), "Reenvio de Transaccion", "")

        ' Only an entry of exactly 36 characters is accepted. The length is checked before Trim,
        ' so surrounding spaces count toward the 36. The stored response is marked not in error
        ' and still waiting.
        If vNumControProv.Length = 36 Then
            Dim loTrans As New cTransERP With {.NumeroD = loSD.Numero, .TipoFac = loSD.Tipo}
            Dim ofe As New cCydeTra With {.oConfig = oaConfig, .oTransERP = loTrans, .oRespProv = cRespProv.ctr()}
            With ofe.oRespProv
                .EsError = False
                .EnEspera = True
                .HaciendaRespuesta = ""
                .ProveedorRespuesta = vNumControProv.Trim
            End With

            ' Saves the entered number through the spooler queries without resending, and the grid
            ' is not refreshed.
            SpoolerQueries.putNroTransaccion(ofe)
        Else
            Dim tMensaje As String = $"Lo sentimos pero parece que numero control suministrado no es valido!!"
            ToastNotification.Show(Me, tMensaje, 4000, eToastPosition.TopCenter)
        End If

    End Sub

    Private Sub FrmTransPendientes_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Records the closing size in the sizeBuscar setting.
        App.SettingsAccessor.Settings.sizeBuscar = Me.Size
    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the selected row's client code to the default FrmClientes instance. With no selection
    ''' the exception is swallowed and the dialog still opens with whatever sCodClie it held before.
    ''' </summary>
    Private Sub btActualizarClientes_Click(sender As Object, e As EventArgs) Handles btActualizarClientes.Click
        Try
            Dim loSD As Object
            loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem

            My.Forms.FrmClientes.sCodClie = loSD.CodCliente

        Catch ex As Exception

        End Try
        My.Forms.FrmClientes.ShowDialog()
    End Sub

    Private Sub lbRespuestaError_DoubleClick(sender As Object, e As EventArgs) Handles lbRespuestaError.DoubleClick
        Try
            If lbRespuestaError.Text.Length > 0 Then
                Dim loSD As Object
                loSD = Me.dgBus.SelectedRows.Item(0).DataBoundItem

                ' {2} is the number with dashes removed and {1} is the type, so the number names
                ' the folder and the type names the file. For example, with IniApp "X\", type FACT
                ' and number A-001, the path is "X\documentoserp\A001\FACT.pdf".
                Dim sRuta As String = String.Format("{0}documentoserp\{2}\{1}.pdf", ProgramSettings.ProgramInfo.IniApp, loSD.Tipo, loSD.Numero.Replace("-", ""))

                ' The file's existence is checked under ErrorLogPath, and upFTP gets the relative
                ' path and that folder separately.
                Dim bExiste As Boolean = IO.File.Exists($"{FiscalGlobals.ErrorLogPath}{sRuta}")
                Debug.Print(CStr(loSD.Numero))

                If bExiste And loSD.mensaje.ToString.Length > 0 Then
                    Dim ADFTP As New TalteRex.Funciones.FTP()
                    ADFTP.upFTP(sRuta, FiscalGlobals.ErrorLogPath)
                ElseIf Not bExiste And loSD.mensaje.ToString.Length > 0 Then
                    MsgBox("Documento no encontrado errores de configuracion del documento a cargar en el servidor", , ProgramSettings.ProgramInfo.sNombre)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On right-click the clipboard is always cleared. The error text is copied only when the label
    ''' isn't empty.
    ''' </summary>
    Private Sub lbRespuestaError_MouseClick(sender As Object, e As MouseEventArgs) Handles lbRespuestaError.Click
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim loSD As Object
            Clipboard.Clear()

            If lbRespuestaError.Text.Length > 0 Then
                Clipboard.SetText(lbRespuestaError.Text)
                Dim tMensaje As String = $"Mensaje copiado al Portapapeles"
                ToastNotification.Show(Me, tMensaje, 4000, eToastPosition.MiddleCenter)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right-clicking the status area opens ErrorLogPath in Explorer. The process id that Shell
    ''' returns is not used.
    ''' </summary>
    Private Sub Status_MouseClick(sender As Object, e As MouseEventArgs) Handles Status.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim y As Int32
            y = Shell($"explorer.exe {FiscalGlobals.ErrorLogPath}", AppWinStyle.NormalFocus)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control by sending Tab, and Esc closes the form, the same as
    ''' Me_KeyDown.
    ''' </summary>
    Private Sub FrmTransPendientes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyChar = Chr(27) Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Explorer opens only when the log folder holds files. Since Main_Load empties that folder,
    ''' these are files created after the form opened.
    ''' </summary>
    Private Sub btAuditoria_Click(sender As Object, e As EventArgs) Handles btAuditoria.Click

        If IO.Directory.GetFiles(FiscalGlobals.ErrorLogPath).Length > 0 Then
            Dim y As Int32
            y = Shell($"explorer.exe {FiscalGlobals.ErrorLogPath}", AppWinStyle.NormalFocus)
        Else
            Dim tMensaje As String = $"No existen archivos para visualizar"
            ToastNotification.Show(Me, tMensaje, 4000, eToastPosition.BottomCenter)
        End If


    End Sub

End Class
