' A configuration dialog that loads company, remote server and fiscal printer settings from
' AppState into its controls, lets the user edit them, and on accept saves them. The company
' fields go through DataAccess.putSAZDATA, and the printer maker and port are written as JSON to
' AppState.ConfigPath. The manufacturer combo drives the port combo through its change handler.
' The public stSerialC is only read and cleared here; when it is non-empty at load, the
' delete-serial button is enabled.
Imports DevComponents
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports Newtonsoft.Json
Imports Licensing


Namespace CYRILIO
Public Class FrmConf

    ''' <summary>
    ''' Cleared on close, so a later showing has the delete button disabled unless the field is set
    ''' again.
    ''' </summary>
    Public stSerialC As String = ""
    Private Sub FrmConf_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        stSerialC = ""
    End Sub
    Private Sub FrmConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = AppResources.Icon
        ' The item order fixes the indices that the change handler and the saved Fabricante value
        ' rely on: 0 none, 1 Bema, 2 PZRP, 3 Epson, 4 Daruma.
        With cbCasa.Items
            .Clear()
            .Add("Ninguna")
            Dim pBema = .Add("Bema (BF1000,BF2000,BF3000,PowerServiceB,Smile)")
            Dim PZRP = .Add("PZRP (BMT/SMH - LPA - Versa POS)")
            Dim Varios = .Add("Epson (TMU-220, TM-T20II, TM-T88V, C31C514054,TM-T88V-i,TM-T20II Linea R5)")
            Dim Daruma = .Add("Daruma ( FS-600 ) * (Descontinuado)")
        End With

        ' These boxes become read-only, but their text is still written back on accept.
        If AppState.KeepExistingPaths Then
            txDescrip.Enabled = False
            txDirec.Enabled = False
            txid3.Enabled = False
        End If

        txDescrip.Text = AppState.SazName
        txDirec.Text = AppState.SazDirectory
        txid3.Text = AppState.TaxId
        txSucu.Text = AppState.BranchCode
        ' A stored mode past the item range leaves nothing selected (-1), which BtAcep saves as 0;
        ' with three items, a RemoteMode of 5 gives -1.
        ReportTypeBox.SelectedIndex = If(AppState.RemoteMode < ReportTypeBox.Items.Count, AppState.RemoteMode, -1)
        TXUrl.Text = AppState.ServerUrl
        TxUsua.Text = AppState.ServerUser
        TXPass.Text = AppState.ServerPassword


        cbPost.Items.Clear()
        ' Sorting puts port names in alphabetical order, so index 0 is the first name, for example
        ' COM1 before COM3.
        Dim sPosts As String() = IO.Ports.SerialPort.GetPortNames()
        Array.Sort(sPosts)
        cbPost.Items.AddRange(sPosts)

        ' Selecting 0 first runs the change handler, which re-enables the port combo before the
        ' stored maker is applied; an empty Manufacturer falls back to 0.
        cbCasa.SelectedIndex = 0
        cbCasa.SelectedIndex = If(AppState.Manufacturer <> "", AppState.Manufacturer, 0)

        If cbPost.Items.Count > 0 Then
            cbPost.SelectedIndex = 0
            ' FindString returns -1 when no port name starts with the stored text, which leaves no
            ' port selected.
            cbPost.SelectedIndex = cbPost.FindString(AppState.Port)
        End If

        btCambio.Enabled = If(stSerialC <> "", True, False)

        LicenseButton.Enabled = True
        LicenseButton.Text = "LIC"
        If AppState.Config?.LicPelvavexPOS Then
            LicenseButton.Enabled = False
            LicenseButton.Text = "Licencia Pelvavex POS"
        End If
    End Sub
    ''' <summary>
    ''' Index 1 shows a notice and selects 0 again, which re-runs this handler. Index 2 selects the
    ''' second port and locks the combo; the empty Catch absorbs the error when fewer than two ports
    ''' exist.
    ''' </summary>
    Private Sub cbCasa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCasa.SelectedIndexChanged
        cbPost.Enabled = True
        LBInfoBema.Visible = False
        Select Case cbCasa.SelectedIndex
            Case 0

            Case 1
                Dim Avisa = MsgBox("El producto aún no tiene soporte fiscal de esta marca", , AppGlobals._logFolder)
                cbCasa.SelectedIndex = 0
            Case 2


                Try
                    cbPost.SelectedIndex = 1
                Catch ex As Exception

                End Try
                cbPost.Enabled = False
                LBInfoBema.Visible = True

        End Select

    End Sub
    Private Sub btMultiplicarFactorLibroVenta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btMultiplicarFactorLibroVenta.Click
        Dim Res As Int16 = 1
        Res = ADVista.putVW_ADM_LIBROIVAVENTAS()

        If Res = -1 Then
            Dim mss = "Libro de Ventas Corregido exitosamente"
            ToastNotification.Show(Me, mss, 4000, eToastPosition.BottomCenter)

        End If
    End Sub
    Private Sub BtAcep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAcep.Click
        ' Saving happens only when some manufacturer is selected; otherwise the form stays open.
        If cbCasa.SelectedIndex <> -1 Or cbCasa.SelectedIndex = 2 Then

            ' The SAZDATA fields this form edits. The report type falls back to 0 when nothing is chosen.
            DataAccess.putSAZDATA(New SAZDATA With {.Name = txDescrip.Text, .Direc = Strings.Left(txDirec.Text, 120), .TaxId = txid3.Text.ToUpper,
                                  .Remoto = If(ReportTypeBox.SelectedIndex = -1, 0, ReportTypeBox.SelectedIndex), .Sucu = txSucu.Text, .URL = TXUrl.Text, .UserR = TxUsua.Text, .Pass = TXPass.Text})
            ' The port is stored as the combo text, which is empty when none is selected. The
            ' license flag is copied, including any Ctrl+double-click toggle made in this session.
            Dim miCfg As New cConfiguracion With {
                .Fabricante = cbCasa.SelectedIndex,
                .Puerto = cbPost.Text.ToString,
                .LicPelvavexPOS = AppState.Config.LicPelvavexPOS
                }

            ' The whole config file is replaced by this object.
            IO.File.WriteAllText(AppState.ConfigPath, JsonConvert.SerializeObject(miCfg))

            Me.Close()

        End If

    End Sub
    Private Sub btCambio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCambio.Click
        ' Deletion runs only after OK, and success is reported only when putCSerial returns a
        ' positive count.
        Dim Avisa = MsgBox(String.Format("Va a borrar el Serial Fiscal {0}" & vbNewLine & "Esta Usted seguro", stSerialC), MsgBoxStyle.OkCancel, AppGlobals._logFolder)
        If Avisa = MsgBoxResult.Ok Then
            Dim n As New cBuscar With {.sSerial = stSerialC}
            If DataAccess.putCSerial(n) > 0 Then
                Avisa = MsgBox("Serial Borrado", , AppGlobals._logFolder)
            End If
        End If
    End Sub
    Private Sub lbLicencia_DoubleClick(sender As Object, e As EventArgs) Handles lbLicencia.DoubleClick
        ' Ctrl+double-click toggles the flag in memory only; it is persisted when BtAcep copies
        ' it.
        If Control.ModifierKeys = Keys.Control Then
            AppState.Config.LicPelvavexPOS = Not AppState.Config.LicPelvavexPOS
            LicenseButton.Enabled = True
            LicenseButton.Text = "LIC"
            If AppState.Config.LicPelvavexPOS Then
                LicenseButton.Enabled = False
                LicenseButton.Text = "Licencia Pelvavex POS"
            End If
        End If

    End Sub
    Private Sub LicenseButton_Click(sender As Object, e As EventArgs) Handles LicenseButton.Click
        Dim licenDTO As New LicenseData With {
            .sDescrip = txDescrip.Text,
        .RecordId = txid3.Text,
        .bVeriLic = True,
        .sSerialIF = AppState.ReservedText
        }
        ' A license is requested only when ReservedText is exactly 10 characters long.
        If licenDTO.sSerialIF.Length = 10 Then
            licenDTO.bVeriLic = True
            Dim resp = LicenseService.ApplyLicense(licenDTO)
            ' Error 0 shows a retry message, and 1 opens FrmLic modally with this data; any other
            ' value does nothing.
            Select Case resp.Error
                Case 0
                    Dim avisa = MsgBox(String.Format("Lo sentimos, intentelo más tarde: Error {0} {1}", resp.Error, resp.Mensaje), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
                Case 1

                    My.Forms.FrmLic.License = licenDTO
                    Dim con = My.Forms.FrmLic.ShowDialog()

            End Select
        Else
            Dim avisa = MsgBox(String.Format("No puede generar Licencia por Serial Incogruente {0}", licenDTO.sSerialIF), MsgBoxStyle.OkOnly, AppGlobals._logFolder)
        End If

    End Sub
    Private Sub lbLicencia_DoubleClick_1(sender As Object, e As EventArgs)

    End Sub
    Private Sub ReportTypeBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportTypeBox.SelectedIndexChanged
    End Sub

End Class
End Namespace
