' Drives the fiscal configuration panel's licence, port, station and external-data-source
' controls. To register a licence, the code builds a CydeTra.cConfig from the selected provider,
' port, branch and country. If the provider is a printer, it opens the printer through
' PrinterDispatcher. It then calls LicenseSetup.RegisterLicense and reads the result back from
' SharedServices.LicenseResponse, so RegisterLicense must run before those reads and ClosePrinter
' after them. Picking a port runs the same open, register and close sequence as a check. Picking a
' data source first hides or disables every service control, then turns on only the set that
' source uses.
Imports CydeTra
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports Newtonsoft
Imports Newtonsoft.Json.Linq
Imports System.ServiceProcess
Imports DevComponents.DotNetBar.Metro
Imports App

Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm
    ''' <summary>Length of a full fiscal-printer serial (LicenseSetup and the licence library test 10).</summary>
    Private Const QuerySerialIF As Integer = 10


    ''' <summary>
    ''' Registers the licence for the current selections, copies the licence to the clipboard and
    ''' shows a summary dialog. A provider must be selected: with none, opf is Nothing and reading
    ''' opf.impresora raises a NullReferenceException.
    ''' </summary>
    Private Sub SaveConfigurationClick(sender As Object, e As EventArgs) Handles btLicencia.Click
        Me.Cursor = Cursors.WaitCursor
        Dim opf As cProveedoresFiscales = cbProveedorFiscal.SelectedItem
        Dim ocfg As New CydeTra.cConfig With
            {
            .CodFabricante = cbProveedorFiscal.SelectedValue,
            .Puerto = cbPuertos.Text,
            .oFactElec = If(opf.impresora = False, New CydeTra.cFacturacionElectronica With {.RepresentacionGrafica = False}, Nothing),
            .CodSucu = If(IsNothing(cbSASUCURSAL.SelectedValue), "00001", cbSASUCURSAL.SelectedValue),
            .CodPais = cbPais.SelectedValue,
            .UsarOtraFuenteDatos = ckUsarServicio.Checked
            }
        ' The external source is attached only when the service checkbox is ticked. In that case
        ' cbFuentesDatos must hold a TalteRex.cItemGenericoPlus, whose Cod becomes the source
        ' code.
        If ocfg.UsarOtraFuenteDatos Then
            Dim Fuente As TalteRex.cItemGenericoPlus
            Fuente = cbFuentesDatos.SelectedItem
            ocfg.oOtraFuenteDatos = New CydeTra.cOtraFuenteDatos With {
            .FuenteDatos = Fuente.Cod}
        End If

        ' For printer providers, the port is opened before registration and stays open until after
        ' the dialog is dismissed.
        If opf.impresora Then
            Dim ms As String = PrinterDispatcher.OpenPrinter(ocfg)
            ocfg.oFactElec = Nothing
        End If
        LicenseSetup.RegisterLicense(ocfg, True)

        Me.Cursor = Cursors.WaitCursor
        ' The licence text comes from SharedServices.LicenseResponse, which is read only after
        ' RegisterLicense has run. Clipboard.SetText raises an exception for a Nothing or empty
        ' string.
        Clipboard.Clear()
        Clipboard.SetText(SharedServices.LicenseResponse.Licencia)


        ' Odd placeholders and {8} are line breaks. RazonSocial heads the message, then Licencia,
        ' FechaVenc and DiasLicencia each sit on their own line in triple parentheses, followed by
        ' the clipboard notice.
        Dim mes As String = String.Format("La licencia de {0}{1}((( {2} ))){3}((( {4} ))){5}((( {6} ))){7}((( Se copió al portapapeles. ))){8}",
                                          SharedServices.LicenseResponse.RazonSocial, vbNewLine,
                                          SharedServices.LicenseResponse.Licencia, vbNewLine,
                                          SharedServices.LicenseResponse.FechaVenc, vbNewLine,
                                          SharedServices.LicenseResponse.DiasLicencia, vbNewLine,
                                          vbNewLine)
        Dim Resp As MsgBoxResult = MsgBox(mes, MsgBoxStyle.OkOnly, "Información de Licencia")

        If opf.impresora Then
            Dim ms1 As String = PrinterDispatcher.ClosePrinter(ocfg)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' An empty port text, as while the list is being rebound, skips the licence check.
    ''' </summary>
    Private Sub PortChanged(sender As Object, e As EventArgs) Handles cbPuertos.SelectedIndexChanged

        If cbPuertos.Text <> "" Then
            CheckLicense()
        End If
    End Sub

    ''' <summary>
    ''' Opens the printer on the selected provider and port and registers the licence. It then
    ''' decides from the shared licence data whether the licence button is offered. The config
    ''' carries only maker and port, unlike the full one built when saving.
    ''' </summary>
    Private Sub CheckLicense()
        Dim ocfg As New CydeTra.cConfig With
        {
            .CodFabricante = cbProveedorFiscal.SelectedValue,
            .Puerto = cbPuertos.Text
        }
        Dim ms As String = PrinterDispatcher.OpenPrinter(ocfg)
        LicenseSetup.RegisterLicense(ocfg, True)

        ' Both lengths are tested. For example, a 10-character serial with an 8-character id
        ' passes, while a 9-character serial or a 7-character id fails, and then the button stays
        ' as it was.
        If SharedServices.LicenseData.sSerialIF.Length >= QuerySerialIF And SharedServices.LicenseData.sId.Length > 7 Then
            'las con serial y sin id no se pueden actualizar
            If _isBusy Then
                btLicencia.Visible = True
                LicenseSetup.RegisterLicense(ocfg, True)
            End If
            If ocfg.CodFabricante = "DFCD0A" Then
                Dim lParam = PrinterDispatcher.GetFlagList(ocfg)
                ' For this maker, fewer than 64 flags means the licence can only be set from
                ' FiscalGlobals.PrinterModel.
                If lParam.Count < 64 Then
                    Dim msg As MsgBoxResult = MsgBox(String.Format("Este proveedor solo puede establecer licencia desde el punto {0}.", FiscalGlobals.PrinterModel), MsgBoxStyle.Critical, "Error al obtener licencia")
                End If
            End If
        End If
        ' The printer is closed on every path that completes normally, whichever branches ran
        ' above.
        Dim ms1 As String = PrinterDispatcher.ClosePrinter(ocfg)
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the box becomes checked. Yes keeps it checked and any other
    ''' answer unchecks it. DefaultButton2 makes No the default, so pressing Enter declines.
    ''' </summary>
    Private Sub MultiplyFactorChanged(sender As Object, e As EventArgs) Handles ckMultiplicarFactor.CheckedChanged

        If ckMultiplicarFactor.Checked Then
            Dim msg As MsgBoxResult
            msg = MsgBox("Esto generará él envió a la impresora del mensaje ESC 2 y el calculo por software de los totales. " & vbNewLine &
                         "De ser Cierto podría tener problemas el con el acumulado fiscal" & vbNewLine &
                         "¿Desea Cotinuar?",
                         MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Error con flexibilidad de calculo")
            If msg = MsgBoxResult.Yes Then
                ' Setting Checked to the value it already has raises no new CheckedChanged.
                ' Unchecking does raise one, but the Checked test then skips the prompt, so the
                ' handler does not loop.
                ckMultiplicarFactor.Checked = True
            Else
                ckMultiplicarFactor.Checked = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fires only on a double-click of column 2's header cell (RowIndex -1). It inverts Act on
    ''' every station rather than setting them all: rows True, False become False, True.
    ''' </summary>
    Private Sub EstacionesCellClick(sender As Object, e As DataGridViewCellEventArgs) _
     Handles dgEstaciones.CellDoubleClick
        If e.RowIndex = -1 And e.ColumnIndex = 2 Then
            Dim cNueva As New List(Of cEstacion)
            ' Assumes the grid is bound to a List(Of cEstacion); any other DataSource type fails
            ' the conversion.
            Dim cLista As List(Of cEstacion) = dgEstaciones.DataSource
            For Each item As cEstacion In cLista
                item.Act = Not item.Act
                cNueva.Add(item)
            Next
            ' The toggled items are rebound as a new list because a plain List(Of T) raises no
            ' change notifications, so the grid would not repaint the edited flags otherwise.
            GridHelpers.BindGridAndMeasureWidth(dgEstaciones, cNueva)
        End If
    End Sub

    Private Sub PuertosMouseDown(sender As Object, e As MouseEventArgs) Handles lbPuerto.MouseDoubleClick
        ' Only Ctrl alone counts: Ctrl+Shift gives a different ModifierKeys value and leaves the
        ' port list unchanged.
        If ModifierKeys = Keys.Control Then
            Dim ll As New List(Of String)
            ll.Add("NET")
            ' Replaces the whole port list with the single entry "NET".
            cbPuertos.DataSource = ll
        End If
    End Sub

    Private Sub UsarServicioCheckedChanged(sender As Object, e As EventArgs) Handles ckUsarServicio.CheckedChanged
        lbServiciosInfo1.Text = ""
        ' The services panel follows the checkbox, and any previous info text is cleared on either
        ' change.
        PanelServicios.Visible = ckUsarServicio.Checked
    End Sub

    ''' <summary>
    ''' Resets every service label, text box, watermark, button and invoice-number field before the
    ''' Select. This keeps fields enabled by the previously chosen source from carrying over.
    ''' </summary>
    Private Sub ConfigureServiceButtons(sender As Object, e As EventArgs) Handles cbFuentesDatos.SelectedIndexChanged
        lbServicios0.Visible = False
        lbServicios1.Visible = False
        lbServicios2.Visible = False
        lbServicios3.Visible = False
        lbServicios4.Visible = False
        lbServicios5.Visible = False
        lbServiciosInfo.Text = ""
        txServicios0.Visible = False
        txServicios1.Visible = False
        txServicios2.Visible = False
        txServicios3.Visible = False
        txServicios4.Visible = False
        txServicios5.Visible = False
        btServicios00.Visible = False
        btServicios10.Visible = False
        txServicios0.WatermarkText = ""
        txServicios1.WatermarkText = ""
        txServicios2.WatermarkText = ""
        txServicios3.WatermarkText = ""
        txServicios4.WatermarkText = ""
        txServicios5.WatermarkText = ""
        lbFEFactura.Enabled = False
        lbFENCredito.Enabled = False
        iiFacturaProxima.Enabled = False
        iiNCreditoProxima.Enabled = False
        btServicios01.Enabled = False
        btServicios01.Visible = False
        lbServiciosInfo1.Text = ""
        llbGetManual.Visible = False

        ' Cases are compared in order and the first match wins. Each branch calls
        ' SetMaskedFieldPromptOther with indexes counting up from 0, so the number of calls
        ' decides how many indexes a source configures.
        Select Case cbFuentesDatos.SelectedValue
            ' Only this source turns on the invoice and credit-note next-number fields and the
            ' llbGetManual link.
            Case "FacturaPlus"
                SetMaskedFieldPromptOther(0, "ServerSQL", "ServerSQL", False)
                SetMaskedFieldPromptOther(1, "DataBase", "DataBase", False)
                SetMaskedFieldPromptOther(2, "Servidor para insertar", "Servidor para insertar", False)
                SetMaskedFieldPromptOther(3, "URL Respuesta a Factura Plus", "URL Respuesta a Factura Plus", False)
                SetMaskedFieldPromptOther(4, "Directorio Facturas emitidas", "Directorio Facturas emitidas", False)
                lbFEFactura.Enabled = True
                lbFENCredito.Enabled = True
                iiFacturaProxima.Enabled = True
                iiNCreditoProxima.Enabled = True
                btServicios10.Text = "Listeners FacturaPlus"
                btServicios10.Visible = True
                btServicios10.Enabled = True
                llbGetManual.Visible = True
            Case EmbeddedStrings.ReadString(5605)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(377017), EmbeddedStrings.ReadString(377017), False)
                SetMaskedFieldPromptOther(1, EmbeddedStrings.ReadString(279950), EmbeddedStrings.ReadString(279950), False)
                SetMaskedFieldPromptOther(2, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(377024), False)
                ' Index 3 is the only call in the Select that passes True as the last argument.
                SetMaskedFieldPromptOther(3, "DataBase", EmbeddedStrings.ReadString(377049), True)
                SetMaskedFieldPromptOther(4, EmbeddedStrings.ReadString(377076), EmbeddedStrings.ReadString(377101), False)
                btServicios10.Text = "Listeners FacturaPlus"
                btServicios10.Visible = True
                btServicios10.Enabled = True
            Case "BIOnLine"
                SetMaskedFieldPromptOther(0, "BASE", "BASE", False)
                btServicios00.Text = "Listeners BIOnline"
                btServicios00.Enabled = True
                btServicios00.Visible = True
                btServicios10.Text = "Listeners FacturaPlus"
                btServicios10.Visible = True
                btServicios10.Enabled = True
                ' This info text stays on screen until the source changes or the services checkbox
                ' is toggled, both of which clear lbServiciosInfo1.
                lbServiciosInfo1.Text = "Para el BIOnline se usa para Listo para Facturar (4). Fecha-Hora y Cantidad de Lineas.(Si se asigna y cambia el serial se DEBE!!!) APLICAR SERVICIOS"
            Case EmbeddedStrings.ReadString(5642)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(377410), EmbeddedStrings.ReadString(377431), False)
                SetMaskedFieldPromptOther(1, EmbeddedStrings.ReadString(377494), EmbeddedStrings.ReadString(377509), False)
                btServicios10.Text = "Listeners FacturaPlus"
                btServicios10.Visible = True
                btServicios10.Enabled = True
                lbServiciosInfo1.Text = EmbeddedStrings.ReadString(377602)
            Case EmbeddedStrings.ReadString(5717)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(377822), EmbeddedStrings.ReadString(377847), False)
                SetMaskedFieldPromptOther(1, EmbeddedStrings.ReadString(377942), EmbeddedStrings.ReadString(377965), False)
                SetMaskedFieldPromptOther(2, EmbeddedStrings.ReadString(378066), EmbeddedStrings.ReadString(378085), False)
            Case EmbeddedStrings.ReadString(5679)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(378178), EmbeddedStrings.ReadString(378193), False)
                SetMaskedFieldPromptOther(1, EmbeddedStrings.ReadString(378264), EmbeddedStrings.ReadString(378281), False)
                SetMaskedFieldPromptOther(2, EmbeddedStrings.ReadString(378354), EmbeddedStrings.ReadString(378371), False)
                SetMaskedFieldPromptOther(3, EmbeddedStrings.ReadString(373376), EmbeddedStrings.ReadString(378444), False)
            Case EmbeddedStrings.ReadString(5698)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(110932), EmbeddedStrings.ReadString(110932), False)
            Case EmbeddedStrings.ReadString(5649)
                Return
            Case EmbeddedStrings.ReadString(5662)
                SetMaskedFieldPromptOther(0, "ServerSQL", "ServerSQL", False)
                SetMaskedFieldPromptOther(1, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(369197), False)
                SetMaskedFieldPromptOther(2, "DataBase", "DataBase", False)
                SetMaskedFieldPromptOther(3, EmbeddedStrings.ReadString(279950), EmbeddedStrings.ReadString(378535), False)
            Case EmbeddedStrings.ReadString(5728)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(369197), EmbeddedStrings.ReadString(369197), False)
                SetMaskedFieldPromptOther(1, "DataBase", "DataBase", False)
                SetMaskedFieldPromptOther(2, EmbeddedStrings.ReadString(378562), EmbeddedStrings.ReadString(378569), False)
                ' btServicios10 is shown and enabled here without setting Text, so it keeps the
                ' caption given by whichever branch last set it.
                btServicios10.Visible = True
                btServicios10.Enabled = True
            Case EmbeddedStrings.ReadString(5749)
                SetMaskedFieldPromptOther(0, EmbeddedStrings.ReadString(378620), EmbeddedStrings.ReadString(378635), False)
                SetMaskedFieldPromptOther(1, EmbeddedStrings.ReadString(378666), EmbeddedStrings.ReadString(378691), False)
                SetMaskedFieldPromptOther(2, EmbeddedStrings.ReadString(378718), EmbeddedStrings.ReadString(378718), False)
                SetMaskedFieldPromptOther(3, EmbeddedStrings.ReadString(378737), EmbeddedStrings.ReadString(378762), False)
                btServicios10.Visible = True
                btServicios10.Enabled = True
            ' Nothing follows the Select, so returning here leaves every control in the reset
            ' state, the same outcome as the empty "DFiscal" case below.
            Case "Ninguno"
                Return
            Case "DFiscal"
        End Select

    End Sub

End Class
