' Backs a configuration form with several jobs. It reports a Windows service's state as a generic
' item, and it shows, labels and checks numbered input panels. It also confirms turning off a
' verification option, opens a load dialog for dropped .MSIX files, downloads and opens a manual,
' and fills demo values on Ctrl+right-click. Panels are found by name: a prefix plus a zero-based
' index, searched through the whole control tree. There are two panel families with different
' prefixes. AllFieldsFilled and FillFiscalProviderDefaults use the first, and
' FillDataSourceDefaults uses the second.
#Region "Imports"
Imports System.ServiceProcess
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports TalteRex
Imports App

#End Region

Partial Public Class FrmPanelConfiguracion
    Inherits MetroForm

#Region "Event handlers"

    ''' <summary>
    ''' Only a change to checked asks for confirmation; any answer other than Yes sets the box back
    ''' to unchecked. That reset raises CheckedChanged again, but with Checked now False the handler
    ''' does nothing, so it cannot loop.
    ''' </summary>
    Private Sub WarnIfChecked(sender As Object, e As EventArgs) Handles ckNoVerificarEjecucionApp.CheckedChanged
        If sender.Checked Then
            Dim msg As MsgBoxResult

            msg = MsgBox("Al desactivar la verificación, no se le notificará si la aplicación de FACTURACIÓN está detenida. <p>¿Confirmar cambio?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Advertencia")
            If msg <> MsgBoxResult.Yes Then
                ckNoVerificarEjecucionApp.Checked = False
            End If
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Reads every installed service and matches the ServiceName exactly against the argument. It
    ''' returns one of three item pairs: running, present in any other state (Stopped, Paused,
    ''' pending), or not installed.
    ''' </summary>
    Private Function GetServiceStatusItem(sNameService) As TalteRex.cItemGenerico

        Dim svc As ServiceProcess.ServiceController() = ServiceProcess.ServiceController.GetServices
        Dim x = svc.Where(Function(sx) sx.ServiceName = sNameService).ToList

        Dim sMsg As String = ""

        ' If several services matched, only the first is examined.
        If x.Count > 0 Then
            If x.Item(0).Status = ServiceProcess.ServiceControllerStatus.Running Then
                Return TalteRex.cItemGenerico.ctr(EmbeddedStrings.ReadString(378819), EmbeddedStrings.ReadString(381751))
            Else
                Return TalteRex.cItemGenerico.ctr(EmbeddedStrings.ReadString(378812), EmbeddedStrings.ReadString(381708))
            End If

        Else
            Return TalteRex.cItemGenerico.ctr(EmbeddedStrings.ReadString(281530), EmbeddedStrings.ReadString(381790))
        End If

    End Function
    ''' <summary>
    ''' Finds the label and the text box named prefix plus panel number, e.g. panel 2 gives prefix
    ''' &amp; "2", searching nested containers too. Both controls must exist, since FirstOrDefault
    ''' gives Nothing and the next property access would throw. Shows both, sets the caption and
    ''' watermark, and masks input only when ocultarPassword is True; otherwise the password
    ''' character is cleared.
    ''' </summary>
    Private Sub SetMaskedFieldPrompt(iNumeroPanel As Integer, sEtiqueta As String, sPlaceholder As String, Optional ocultarPassword As Boolean = False)

        Dim lbLabel As DevComponents.DotNetBar.LabelX = Me.Controls.Find(EmbeddedStrings.ReadString(370955) & iNumeroPanel.ToString, True).FirstOrDefault
        Dim ctxEntrada As DevComponents.DotNetBar.Controls.TextBoxX = Me.Controls.Find(EmbeddedStrings.ReadString(370980) & iNumeroPanel.ToString, True).FirstOrDefault

        lbLabel.Visible = True
        lbLabel.Text = sEtiqueta

        ctxEntrada.Enabled = True
        ctxEntrada.Visible = True
        ctxEntrada.WatermarkText = sPlaceholder
        ctxEntrada.PasswordChar = If(ocultarPassword, EmbeddedStrings.ReadString(71018), "")
    End Sub

    ''' <summary>
    ''' Same steps as SetMaskedFieldPrompt, but for the second panel family, which
    ''' FillDataSourceDefaults fills.
    ''' </summary>
    Private Sub SetMaskedFieldPromptOther(iNumeroPanel As Integer, sEtiqueta As String, sPlaceholder As String, Optional ocultarPassword As Boolean = False)

        Dim lbLabel As DevComponents.DotNetBar.LabelX = Me.Controls.Find(EmbeddedStrings.ReadString(382373) & iNumeroPanel.ToString, True).FirstOrDefault
        Dim ctxEntrada As DevComponents.DotNetBar.Controls.TextBoxX = Me.Controls.Find(EmbeddedStrings.ReadString(382396) & iNumeroPanel.ToString, True).FirstOrDefault

        lbLabel.Visible = True
        lbLabel.Text = sEtiqueta

        ctxEntrada.Enabled = True
        ctxEntrada.Visible = True
        ctxEntrada.WatermarkText = sPlaceholder
        ctxEntrada.PasswordChar = If(ocultarPassword, EmbeddedStrings.ReadString(71018), "")
    End Sub

    ''' <summary>
    ''' Checks first-family inputs 0 through iCantidad - 1. For iCantidad = 3 it checks 0, 1 and 2,
    ''' and returns False at the first empty or whitespace-only text. With iCantidad of 0 or less
    ''' the loop never runs and the result is True.
    ''' </summary>
    Private Function AllFieldsFilled(iCantidad As Integer) As Boolean

        For i = 0 To iCantidad - 1
            Dim ctxEntrada As DevComponents.DotNetBar.Controls.TextBoxX = Me.Controls.Find(EmbeddedStrings.ReadString(370980) & i.ToString, True).FirstOrDefault

            If String.IsNullOrWhiteSpace(ctxEntrada.Text) Then
                Return False
            End If
        Next

        Return True

    End Function

#Region "Os Events"

    ''' <summary>
    ''' Allows a drop only for file lists, as a copy; for other data Effect is left unset, so the
    ''' cursor refuses the drop.
    ''' </summary>
    Private Sub HandleFileDragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub

    ''' <summary>
    ''' Walks the dropped paths in order. Each .MSIX file loads its path and FileInfo into the
    ''' default instance of the load form and shows it modally. With two such files the dialog opens
    ''' twice, one after the other, and other extensions are skipped. Any exception is logged with
    ''' message and stack trace and reported in a message box, and files after the failing one are
    ''' not processed.
    ''' </summary>
    Private Sub HandleFileDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        Dim Archivos As String() = e.Data.GetData(DataFormats.FileDrop)

        Try
            For Each sx As String In Archivos
                Dim x As New IO.FileInfo(sx)

                ' Extension includes the leading dot and is upper-cased here, so ".msix" and
                ' ".MSIX" both match.
                Select Case UCase(x.Extension.ToUpper)
                    Case ".MSIX"

                        My.Forms.FrmCargarFormato.FormatName = x.FullName.ToString
                        My.Forms.FrmCargarFormato.oRTMInfo = x

                        Debug.Print(x.FullName.ToString)

                        My.Forms.FrmCargarFormato.ShowDialog()

                End Select
            Next


        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format("Error al intentar abrir VENTA MODERNA archivo {0} {1}", ex.Message, String.Format(EmbeddedStrings.ReadString(10022), ex.Message, ex.StackTrace)))

            Dim msg As MsgBoxResult

            msg = MsgBox("Error al abrir BELLELIX (ArchivoDrop):", MsgBoxStyle.OkOnly, String.Format(EmbeddedStrings.ReadString(10022), ProgramSettings.ProgramInfo.sNombre, FiscalGlobals.LastResponse))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the connection-data notice only when the selected data source value is "MC"; other
    ''' sources do nothing on click.
    ''' </summary>
    Private Sub lbServicios2_Click(sender As Object, e As EventArgs) Handles lbServicios2.Click

        If (cbFuentesDatos.SelectedValue = "MC") Then
            Dim sObservacion As String = "Para los datos de conexión utilice MilaVik Pro. "
            Dim msg As MsgBoxResult

            msg = MsgBox(sObservacion, MsgBoxStyle.OkOnly, "Aviso")
        End If

    End Sub

    ''' <summary>
    ''' Builds the manual name from the selected data source, e.g. "MC" gives Manual_MC.pdf under
    ''' the base directory. It calls the download into that directory first. Whether the manual
    ''' opens rests only on the file existing afterwards, not on a result from the download call. If
    ''' it is absent, a 4000 ms toast at the top center reports it.
    ''' </summary>
    Private Sub HandleDownloadLinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbGetManual.LinkClicked
        Dim sArchivo2Abrir As String = String.Format("Manual_{0}.pdf", cbFuentesDatos.SelectedValue)
        Dim sArchivo As String = IO.Path.Combine(FiscalGlobals.BaseDirectory, sArchivo2Abrir)

        Archivos.BajarArchivoDesdeURL(sArchivo2Abrir, "KB", FiscalGlobals.BaseDirectory)

        If IO.File.Exists(sArchivo) Then

            Archivos.toScreen(sArchivo)


        Else
            Dim sMsg As String = String.Format("Archivo manual de {0} no está disponible.", sArchivo2Abrir)
            ToastNotification.Show(Me, sMsg, 4000, eToastPosition.TopCenter)
        End If

        Debug.Print(sArchivo2Abrir)
    End Sub


    ''' <summary>
    ''' Fires only on a right click while Control alone is held; Ctrl+Shift leaves ModifierKeys
    ''' unequal to Keys.Control. It then fills first-family inputs with demo values for the selected
    ''' fiscal provider.
    ''' </summary>
    Private Sub FillFiscalProviderDefaults(sender As Object, e As MouseEventArgs) Handles lbFEProveedor.MouseClick
        If e.Button = MouseButtons.Right Then

            If ModifierKeys = Keys.Control Then

                Debug.Print(cbProveedorFiscal.SelectedValue)

                ' Each provider key maps to an ordered array whose position i goes to input i.
                ' Arrays have 10 or 11 entries, so inputs 0–9 or 0–10 must exist. Empty strings
                ' clear the matching fields rather than leaving old text.
                Dim tDatosDEMO As New Dictionary(Of String, String())
                ' Poblado de datos
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214145), New String() {EmbeddedStrings.ReadString(383853), EmbeddedStrings.ReadString(383934), EmbeddedStrings.ReadString(384015), "", "", "", "", "", "", ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214698), New String() {EmbeddedStrings.ReadString(384034), EmbeddedStrings.ReadString(384055), EmbeddedStrings.ReadString(384080), EmbeddedStrings.ReadString(384099), EmbeddedStrings.ReadString(384134), EmbeddedStrings.ReadString(384296), EmbeddedStrings.ReadString(384305), EmbeddedStrings.ReadString(384332), EmbeddedStrings.ReadString(384345), EmbeddedStrings.ReadString(384370)})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214337), New String() {EmbeddedStrings.ReadString(384415), EmbeddedStrings.ReadString(384452), EmbeddedStrings.ReadString(320895), "", "", "", "", "", "", ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214160), New String() {EmbeddedStrings.ReadString(384477), EmbeddedStrings.ReadString(384639), EmbeddedStrings.ReadString(384370), "", "", "", "", "", "", ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214192), New String() {EmbeddedStrings.ReadString(384662), EmbeddedStrings.ReadString(384792), EmbeddedStrings.ReadString(384639), EmbeddedStrings.ReadString(384813), "", "", "", "", "", ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214495), New String() {EmbeddedStrings.ReadString(384824), EmbeddedStrings.ReadString(384897), EmbeddedStrings.ReadString(384970), EmbeddedStrings.ReadString(8949), "", "", "", "", "", ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214617), New String() {EmbeddedStrings.ReadString(385228), EmbeddedStrings.ReadString(385247), EmbeddedStrings.ReadString(385270), EmbeddedStrings.ReadString(385313), EmbeddedStrings.ReadString(385447), EmbeddedStrings.ReadString(385538), EmbeddedStrings.ReadString(141234), EmbeddedStrings.ReadString(385555), "", ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(213962), New String() {EmbeddedStrings.ReadString(385638), EmbeddedStrings.ReadString(385657), EmbeddedStrings.ReadString(384370), EmbeddedStrings.ReadString(385682), EmbeddedStrings.ReadString(385864), "", "", "", "", EmbeddedStrings.ReadString(71018), ""})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(214036), New String() {EmbeddedStrings.ReadString(386086), EmbeddedStrings.ReadString(386143), EmbeddedStrings.ReadString(110776), EmbeddedStrings.ReadString(384370), "", "", "", "", EmbeddedStrings.ReadString(71018), EmbeddedStrings.ReadString(386401), EmbeddedStrings.ReadString(386416)})

                Dim sProveedor As String = cbProveedorFiscal.SelectedValue

                ' A provider with no demo entry only writes a debug line and changes no field.
                If tDatosDEMO.ContainsKey(sProveedor) Then
                    Dim sDatos As String() = tDatosDEMO(sProveedor)

                    For i = 0 To sDatos.Length - 1
                        Dim ctxEntrada As DevComponents.DotNetBar.Controls.TextBoxX = Me.Controls.Find(EmbeddedStrings.ReadString(370980) & i.ToString, True).FirstOrDefault

                        ctxEntrada.Text = sDatos(i)
                    Next
                Else
                    Debug.Print(EmbeddedStrings.ReadString(386449))
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Same Ctrl+right-click scheme as FillFiscalProviderDefaults, but keyed on the selected data
    ''' source and writing to the second panel family.
    ''' </summary>
    Private Sub FillDataSourceDefaults(sender As Object, e As MouseEventArgs) Handles lbFuente.MouseClick
        If e.Button = MouseButtons.Right Then

            If ModifierKeys = Keys.Control Then

                Debug.Print(cbFuentesDatos.SelectedValue)

                Dim tDatosDEMO As New Dictionary(Of String, String())

                ' Five values for "MC", so second-family inputs 0 to 4 are written; the other
                ' entries have four or two values and touch only that many inputs.
                tDatosDEMO.Add("MC", New String() {"servidor.example/2022", "1", "1", "", "MobilePos"})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(5605), New String() {EmbeddedStrings.ReadString(386528), EmbeddedStrings.ReadString(386597), EmbeddedStrings.ReadString(386632), EmbeddedStrings.ReadString(386687)})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(5749), New String() {EmbeddedStrings.ReadString(386730), EmbeddedStrings.ReadString(386749), EmbeddedStrings.ReadString(386891), EmbeddedStrings.ReadString(386962)})
                tDatosDEMO.Add(EmbeddedStrings.ReadString(5642), New String() {EmbeddedStrings.ReadString(387047), EmbeddedStrings.ReadString(111616)})

                Dim sFuente As String = cbFuentesDatos.SelectedValue

                ' An unknown data source only writes a debug line; no input changes.
                If tDatosDEMO.ContainsKey(sFuente) Then
                    Dim sDatos As String() = tDatosDEMO(sFuente)

                    For i = 0 To sDatos.Length - 1
                        Dim ctxEntrada As DevComponents.DotNetBar.Controls.TextBoxX = Me.Controls.Find(EmbeddedStrings.ReadString(382396) & i.ToString, True).FirstOrDefault

                        ctxEntrada.Text = sDatos(i)
                    Next
                Else
                    Debug.Print(EmbeddedStrings.ReadString(386449))
                End If

            End If

        End If
    End Sub


#End Region
End Class
