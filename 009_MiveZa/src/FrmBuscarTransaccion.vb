' Looks up a single transaction by number and can re-send its documents, each step on its own
' background worker. CargarDoc locks the input and starts bgwBuscar, whose DoWork stores the first
' match in oTrans. RunWorkerCompleted then unlocks the input and binds oTrans to the labels
' through bsTrans, or clears them when nothing was found. The send button passes that same oTrans
' to bgw, which marks it as a re-send and hands it to ProcessTransaction, so a lookup must succeed
' first. The global AuditEnabled flag is switched by double-clicking lbNumero and cleared when the
' form closes.
Imports DevComponents.DotNetBar
Imports CydeTra

Public Class FrmBuscarTransaccion
    ''' <summary>
    ''' Read on both worker threads; its FuenteDatos value "SAGE" hides the type selector, adds the
    ''' multi-result note and, together with the audit flag, triggers the audit export.
    ''' </summary>
    Public oConfig As New cConfig
    Dim oTrans As CydeTra.cTransERP
    ''' <summary>
    ''' The labels bind to this once, so replacing its DataSource with an empty cTransERP clears all
    ''' of them in one step.
    ''' </summary>
    Private bsTrans As New BindingSource

#Region "Buscar"

    Private Sub FrmBuscarTransaccion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = App.Resources2.Icon
        With cbTipo
            .ValueMember = TablasENUM.clave
            .DisplayMember = TablasENUM.campo
            .DataSource = FiscalCatalog.getTiposTransaccion()
        End With

        ' The selector is hidden for SAGE, but its SelectedValue is still sent as Tipo in
        ' CargarDoc.
        If Me.oConfig?.oOtraFuenteDatos?.FuenteDatos = "SAGE" Then
            Me.lTipo.Visible = False
            Me.cbTipo.Visible = False
        End If

        bsTrans.DataSource = New cTransERP

        ' Adding a second binding for the same Text property would throw, so bindings are added
        ' only on the first load.
        If lbCliente.DataBindings.Count = 0 Then
            Me.lbCliente.DataBindings.Add(TablasENUM.Name, bsTrans, TablasENUM.campo)
            With Me.lbFecha.DataBindings.Add(TablasENUM.Name, bsTrans, TablasENUM.fecha)
                .FormattingEnabled = True
                .FormatString = "dd-MM-yyyy"
            End With
            With Me.lbMonto.DataBindings.Add(TablasENUM.Name, bsTrans, TablasENUM.monto)
                .FormattingEnabled = True
                .FormatString = App.GridHelpers.NumberFormat
            End With
            Me.lbInfo.DataBindings.Add(TablasENUM.Name, bsTrans, TablasENUM.info_adicional)
        End If
        txNumero.Focus()

        ' The label reflects the global audit flag, which lbNumero_DoubleClick can change later.
        Me.lbNumero.Text = If(App.FiscalGlobals.AuditEnabled, "Id Totalapp:", "Numero:")
        ' The date stays hidden until a lookup succeeds.
        lbFecha.Visible = False
    End Sub

    Private Sub txNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txNumero.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.F1
                CargarDoc()
            Case Else
                ' Any other key clears the shown result, since it no longer matches the number
                ' being edited.
                bsTrans.DataSource = New cTransERP  ' Cleanup
        End Select

    End Sub

    Private Sub btBuscar_Click(sender As Object, e As EventArgs) Handles btBuscar.Click
        CargarDoc()
    End Sub

    Private Sub CargarDoc()
        Dim msg As String = ""

        ' Empty input does nothing. Otherwise the box and button are disabled so RunWorkerAsync
        ' can't be called again while the worker is busy, which would throw.
        If txNumero.Text.Length > 0 Then
            bsTrans.DataSource = New cTransERP  ' Cleanup
            txNumero.Enabled = False
            btBuscar.Enabled = False
            lbFecha.Visible = False
            ' A fresh empty object means a lookup with no results leaves Descrip empty, so the
            ' completed handler reports "not found" rather than showing the previous hit.
            Me.oTrans = New cTransERP
            Dim oParams As New cTransaccion With {.Tipo = cbTipo.SelectedValue, .Numero = txNumero.Text, .Busqueda = True}
            CProg.IsRunning = True
            bgwBuscar.RunWorkerAsync(oParams)
        End If
    End Sub

    Private Sub bgwBuscar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwBuscar.DoWork
        Dim oParams As cTransaccion = e.Argument
        ' Runs off the UI thread and only sets oTrans. The controls are updated later in
        ' RunWorkerCompleted.
        Dim dDatos = ADHibrid.getHDoc(Me.oConfig, oParams)
        If dDatos.Count > 0 Then
            ' The first result wins. For SAGE, Notas1 lists every hit: two hits described "A" and
            ' "B" with numbers 10 and 11 give "Se dieron varios resultados [2] [A | B].10 | 11".
            Me.oTrans = dDatos.FirstOrDefault
            Dim arrONumeros() As String = dDatos.Select(Function(d) d.ONumero).ToArray
            Dim arrDescrips() As String = dDatos.Select(Function(d) d.Descrip).ToArray
            If Me.oConfig.oOtraFuenteDatos?.FuenteDatos = "SAGE" Then
                Me.oTrans.Notas1 = String.Format("Se dieron varios resultados [{1}] [{0}].{2}", String.Join(" | ", arrDescrips), dDatos.Count, String.Join(" | ", arrONumeros))
            End If
        End If
    End Sub


    Private Sub bgwBuscar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwBuscar.ProgressChanged
    End Sub

    Private Sub bgwBuscar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwBuscar.RunWorkerCompleted
        CProg.IsRunning = False
        txNumero.Enabled = True
        btBuscar.Enabled = True
        lbFecha.Visible = False

        Dim msg As String = String.Empty
        ' A non-empty Descrip is the only test for a found transaction.
        If String.IsNullOrEmpty(Me.oTrans?.Descrip) Then
            msg = "Transacción NO Localizada... :("
            bsTrans.DataSource = New cTransERP  ' Cleanup
        Else
            bsTrans.DataSource = Me.oTrans
            lbFecha.Visible = True
        End If

        If Not String.IsNullOrEmpty(msg) Then ToastNotification.Show(Me, msg, 4000, eToastPosition.TopCenter)
    End Sub
#End Region

#Region "Enviar Correos"
    Private Sub btEnviar_Click(sender As Object, e As EventArgs) Handles btEnviar.Click
        ' Customer text is present only when a found transaction is bound.
        If lbCliente.Text.Length > 0 Then
            ' Disabling the whole form stops bgw from being started twice before it completes.
            Me.Enabled = False
            bgw.RunWorkerAsync(Me.oTrans)
        Else

            Dim msg As String = "Nada a Enviar...."
            Dim p As IntPtr = ToastNotification.Show(Me, msg, 4000, eToastPosition.BottomCenter)
        End If

    End Sub

    Private Sub bgw_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        Try

            Me.oTrans.ReEnvio = True
            Dim oTA As New CydeTra.cCydeTra With {.oConfig = Me.oConfig, .oTransERP = Me.oTrans}

            bgw.ReportProgress(0, "Generando Impresos y/o XML's....")

            ' Runs only for a SAGE source with audit on. ONumero must parse as Long, otherwise
            ' CLng throws and the Catch below handles it.
            If Me.oConfig.oOtraFuenteDatos?.FuenteDatos = "SAGE" And App.FiscalGlobals.AuditEnabled Then
                Dim lSage50Audit = SageOdbcGateway.getGarnoVio_SAGE50Audit(CLng(Me.oTrans.ONumero))
                Dim bJson As Boolean = App.SharedServices.TextLogger.Objetos2jsonFiles($"INFOADICI_SAGE{App.FiscalGlobals.ErrorLogPath}_{Me.oTrans.ONumero}", lSage50Audit)
            End If

            Dim bRet = App.FiscalGlobals.ProcessTransaction(oTA, False)

        Catch ex As Exception
            ' Any failure is written to the log with its stack trace and shown with the last
            ' response id in the title.
            App.SharedServices.TextLogger.TXTLogJson($"{ex.Message}{vbCrLf}{ex.StackTrace}")
            Dim msgRet As MsgBoxResult = MsgBox(ex.Message, , $"Respuesta:ID:{App.FiscalGlobals.LastResponse}")
        End Try

    End Sub

    Private Sub bgw_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
        ' The first progress report turns the busy indicator on for the duration of the send.
        CProg.IsRunning = True
    End Sub

    Private Sub bgw_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        CProg.IsRunning = False
        Me.Enabled = True
    End Sub

#End Region


    Private Sub Status_MouseClick(sender As Object, e As MouseEventArgs) Handles Status.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click opens the log folder in Explorer.
            Call Shell($"explorer ""{App.FiscalGlobals.ErrorLogPath}""", vbNormalFocus)
        End If
    End Sub

    ''' <summary>
    ''' A plain double-click turns audit mode off, while holding Ctrl during the double-click turns
    ''' it back on.
    ''' </summary>
    Private Sub lbNumero_DoubleClick(sender As Object, e As EventArgs) Handles lbNumero.DoubleClick
        Me.lbNumero.Text = "Numero:"
        App.FiscalGlobals.AuditEnabled = False
        If Control.ModifierKeys = Keys.Control Then
            Me.lbNumero.Text = "Id Totalapp:"
            App.FiscalGlobals.AuditEnabled = True
        End If
    End Sub

    Private Sub FrmBuscarTransaccion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter acts like Tab and moves to the next control, and Escape closes the form.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Me.Close()
        End If

    End Sub

    Private Sub FrmBuscarTransaccion_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Clearing the global here keeps audit mode turned on in this form from carrying over
        ' after it closes.
        App.FiscalGlobals.AuditEnabled = False
    End Sub
End Class
