' Configures which payment instruments the fiscal printer accepts. On load, the form reads the
' configuration and lists the payment methods from the spooler queries or from Odoo. It also fills
' the label boxes from the stored payment interface. On send, it builds a new payment set from the
' controls and the active grid rows, and validates it. It sends the set only after opening the
' printer successfully.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports TalteRex
Imports CydeTra
Imports App

Public Class FrmPanelMetodosPagos
    Private cConfig As New CydeTra.cConfig
    Private bsTARJ As New BindingSource
    Dim cInstrPagos As CydeTra.cIntrPagoImpFiscal = New CydeTra.cIntrPagoImpFiscal

    Private Sub FrmPanelMetodosPagos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cConfig = ConfigStore.LoadConfig()
        ' The form stays disabled unless the manufacturer code matches one of the listed cases.
        Me.Enabled = False
        ' An empty list is the fallback, so the grid binds to an empty list when another data
        ' source is configured that is not ODOO.
        bsTARJ.DataSource = New List(Of CydeTra.cIntrPago)

        Select Case cConfig.CodFabricante
            Case "VMAXCOMVE", "VMAXSECUVE", "TOTALSOL", "TOTALVMAX", "APITEC"
                Me.Enabled = True
            Case "TOTALFACVE"
                Me.Enabled = True
        End Select

        If cConfig.UsarOtraFuenteDatos = False Then
            bsTARJ.DataSource = SpoolerQueries.getSATARJ
        Else
            Select Case cConfig.oOtraFuenteDatos?.FuenteDatos
                Case "ODOO"
                    Dim c As Integer = SELBERIXOdoo.getLogin(cConfig)
                    bsTARJ.DataSource = SELBERIXOdoo.getPaymethod(c, cConfig)
            End Select
        End If
        GridHelpers.BindReadOnlyGrid(Me.dgTARJ, bsTARJ)

        cInstrPagos = PrinterDispatcher.LoadPaymentInterface()
        ' Blank stored labels fall back to fixed default captions.
        txEfec.Text = If(cInstrPagos.Efectivo <> "", cInstrPagos.Efectivo, "Efectivo:")
        txCheque.Text = If(cInstrPagos.Cheque <> "", cInstrPagos.Cheque, "Cheque:")
        txAdel.Text = If(cInstrPagos.Adelando <> "", cInstrPagos.Adelando, "Adelando:")
        txImp.Text = If(cInstrPagos.Impuesto <> "", cInstrPagos.Impuesto, "Impuesto:")
        txCred.Text = If(cInstrPagos.Credito <> "", cInstrPagos.Credito, "Crédito :")
        txTarj.Text = If(cInstrPagos.Tarjetas <> "", cInstrPagos.Tarjetas, "txTarjetas")
        ckUsarIGTF.Checked = cInstrPagos.UsarIGTF
    End Sub


    Private Sub btSendTarj_Click(sender As Object, e As EventArgs) Handles btSendTarj.Click
        'Envia Tarjeta x Tarjeta
        Dim strMsg As String = ""
        ' This local is separate from the form-level field, so the field keeps the values loaded
        ' at startup.
        Dim cInstrPagos = New CydeTra.cIntrPagoImpFiscal
        Dim MaxInstrTar As Integer = 10
        Dim MaxInstrTarIGTF As Integer = 24

        Select Case FiscalGlobals.PrinterModel
            Case "VMAXCOMVE", "VMAXSECUVE", "TOTALSOL", "TOTALVMAX", "APITEC"
                ' Listed printer models raise the cap from 10 to 18 instruments.
                MaxInstrTar = 18
        End Select

        With cInstrPagos
            .Efectivo = txEfec.Text
            .Cheque = txCheque.Text
            .Adelando = txAdel.Text
            .Impuesto = txImp.Text
            .Credito = txCred.Text
            .Tarjetas = txTarj.Text
            .UsarIGTF = ckUsarIGTF.Checked
            .ActTransaccionIGTF = ckActTransaccionIGTF.Checked
            .CodTaxIGTF = cbTaxITGF.SelectedValue
        End With

        If cInstrPagos.UsarIGTF Then
            ADVista.CrearVW_GSATAXVTA()
            Dim rbok = SharedServices.ConnectorPrimary.putRBDiccionario("IGTF", "IGTF", False)
            ' With IGTF on, at most 13 instruments without IGTF may be sent, checked further down.
            MaxInstrTarIGTF = 13
        End If


        Dim lst As New List(Of cIntTarImpFiscal)
        ' Active instruments get consecutive indexes starting at 7, so three active rows become 7,
        ' 8 and 9.
        Dim i = 7
        For Each itemInstrPagos In CType(bsTARJ.DataSource, List(Of cIntrPago)).Where(Function(x) x.Act)
            'para protagonis
            lst.Add(cIntTarImpFiscal.ctr(i, itemInstrPagos.Codigo, itemInstrPagos.Instrumento, itemInstrPagos.IGTF))
            i += 1
        Next
        cInstrPagos.liPag = lst

        ' The checks run in order and only the first match sets the message. For example, 12
        ' active rows on a default model fail here with a cap of 10 and never reach the printer.
        If lst.Count > MaxInstrTar Then
            strMsg = String.Format("Sólo se Admiten [{0}] Instrumento de Pagos", MaxInstrTar)

        ElseIf (txEfec.Text = "") Or (txCheque.Text = "") Or (txAdel.Text = "") Or (txImp.Text = "") Or (txCred.Text = "") Or (txTarj.Text = "") Then
            strMsg = "No se Permite Instrumentos de Pagos Sin Monto"

        ElseIf (lst.Count = 0) And (CType(bsTARJ.DataSource, List(Of cIntrPago)).Count > 0) Then
            strMsg = "Debe ActivarAl Menos Un Instrumentos de Pagos"

        ElseIf lst.Where(Function(x) x.IGTF = False).ToList.Count > MaxInstrTarIGTF And cInstrPagos.UsarIGTF = True Then
            strMsg = String.Format("Sólo se Admiten [{0}] Instrumento de Pagos Sin IGTF", MaxInstrTarIGTF)

        ElseIf ((lst.Count >= 1) And (lst.Count <= MaxInstrTar)) Or CType(bsTARJ.DataSource, List(Of cIntrPago)).Count = 0 Then

            Dim rptaError As String = PrinterDispatcher.OpenPrinter(cConfig)
            If String.IsNullOrEmpty(rptaError) Then
                PrinterDispatcher.SendCardPayment(cConfig, cInstrPagos)
                strMsg = "Instrumentos de Pagos Agregados Satisfactoriamente"
            Else
                strMsg = rptaError
            End If
            ' The printer is closed whether or not it opened successfully.
            PrinterDispatcher.ClosePrinter(cConfig)
        End If

        ' Every path shows the resulting message for four seconds.
        ToastNotification.Show(Me, strMsg, 4000)
    End Sub

    ''' <summary>
    ''' Prints the printer's current configuration between an open and a close.
    ''' </summary>
    Private Sub btImpTarj_Click(sender As Object, e As EventArgs) Handles btImpTarj.Click
        Dim rptaError As String
        rptaError = PrinterDispatcher.OpenPrinter(cConfig)
        PrinterDispatcher.PrintConfiguration(cConfig)
        rptaError = PrinterDispatcher.ClosePrinter(cConfig)
    End Sub

    Private Sub ckUsarIGTF_CheckedChanged(sender As Object, e As EventArgs) Handles ckUsarIGTF.CheckedChanged
        ' The transaction option is usable only while IGTF is checked, and unchecking IGTF also
        ' clears it.
        ckActTransaccionIGTF.Enabled = sender.Checked
        ckActTransaccionIGTF.Checked = cInstrPagos.ActTransaccionIGTF
        If Not sender.Checked Then
            ckActTransaccionIGTF.Checked = False
        End If
    End Sub

    Private Sub ckActTransaccionIGTF_CheckedChanged(sender As Object, e As EventArgs) Handles ckActTransaccionIGTF.CheckedChanged
        cbTaxITGF.Enabled = sender.Checked

        ' The combo lists only taxes coded IGTF and keeps the tax's Codigo as its value, which
        ' btSendTarj stores as CodTaxIGTF.
        Dim lstTax = SpoolerQueries.getTaxes.Where(Function(x) x.Cod = "IGTF").ToList
        With cbTaxITGF
            .ValueMember = "Codigo"
            .DisplayMember = "Monto"
            .DataSource = lstTax
        End With
        cbTaxITGF.SelectedValue = If(cInstrPagos.CodTaxIGTF IsNot Nothing, cInstrPagos.CodTaxIGTF, "")
    End Sub
End Class
