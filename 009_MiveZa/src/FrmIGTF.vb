' Form where the user picks how the IGTF amount of the current transaction is paid, then posts
' that payment through SpoolerQueries.putIGTF. Load takes the transaction from FiscalApp and fills
' the labels and the payment combo. Choosing an entry shows the IGTF amount and enables the update
' button. The click adds the payment to the transaction and posts it, and only a successful post
' lets the form close.
Imports TalteRex.Extensiones

Public Class FrmIGTF
    Public FiscalApp As CydeTra.cCydeTra
    Private t As CydeTra.cTransERP
    Private oListIGTF As List(Of CydeTra.cIntTarImpFiscal)
    ''' <summary>
    ''' Set True only after a successful post; the Closing handler cancels every close while it is
    ''' False.
    ''' </summary>
    Private rta As Boolean = False
    ''' <summary>
    ''' Filled from t.MtoIGTF when an entry is chosen; the click uses it as the payment amount.
    ''' </summary>
    Private mtoigtf As Decimal = 0

#Disable Warning IDE0051 ' Eliminar miembros privados no utilizados
    Private Sub FrmPagos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
#Enable Warning IDE0051 ' Eliminar miembros privados no utilizados
        t = FiscalApp.oTransERP
        rta = False
        lbTransaccion.Text = If(t.TipoFac <> "Devolucion", "VENTA", "DEVOLUCIÓN")
        lbNumero.Text = t.NumeroD
        lbCliente.Text = t.Descrip
        lbTotalOri.Text = t.MtoTotal.stNum
        lbPagoDivisa.Text = t.TGravableIGTF.stNum
        lbIGTF.Text = 0D.stNum


        Dim fPagos = t.iPagDesc.liPag
        ' Only payment types not flagged IGTF are offered, with CodIP as the combo value.
        Dim fListPagos = (From p As CydeTra.cIntTarImpFiscal In fPagos
                          Where p.IGTF = False).Select(Function(p) New TalteRex.cItemGenerico With
                           {
                               .Cod = p.CodIP,
                               .Descrip = p.Descrip
                           }).ToList

        oListIGTF = t.iPagDesc.liPag

        Dim DT As New List(Of TalteRex.cItemGenerico)
        ' Fixed first entry; the click adds its amount to CancelE instead of creating a payment
        ' line.
        DT.Add(TalteRex.cItemGenerico.ctr("CANCELADO_DIVISA", "PAGO EN DIVISA"))
        DT.AddRange(fListPagos)

        With cbPagoIGTF
            .ValueMember = "Cod"
            .DisplayMember = "Descrip"
            .DataSource = DT
        End With
        ' Nothing is preselected, so the button stays disabled until the user picks an entry.
        cbPagoIGTF.SelectedIndex = -1
        btActualizar.Enabled = False
        lbTotal.Text = (t.MtoTotal + t.MtoIGTF).stNum
    End Sub

    Private Sub cbPagoIGTF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbPagoIGTF.SelectedIndexChanged
        mtoigtf = t.MtoIGTF
        lbIGTF.Text = mtoigtf.stNum
        ' Other payments are the total plus IGTF minus the part taxed in foreign currency: a total
        ' of 100, IGTF 3 and a taxed amount of 60 give 43.
        lbOtrosPagos.Text = (t.MtoTotal + mtoigtf - t.TGravableIGTF).stNum
        lbTotal.Text = (t.MtoTotal + mtoigtf).stNum
        btActualizar.Enabled = True
    End Sub

    Private Sub btActualizar_Click(sender As Object, e As EventArgs) Handles btActualizar.Click
        Dim pagos As New List(Of CydeTra.cPay)
        Dim rpta As TalteRex.cRespTran
        Select Case cbPagoIGTF.SelectedValue
            Case "CANCELADO_DIVISA"
                t.CancelE += mtoigtf
            Case "-1"
                ' Books the amount to the first payment type flagged IGTF; First throws if the
                ' list has none.
                Dim oT = oListIGTF.Where(Function(p) p.IGTF).First
                Debug.Print(oT.CodIP)
                Dim noR As New CydeTra.cPay
                With noR
                    .PagoNro = oT.Nro
                    .PagoCod = oT.CodIP
                    .PagoDescrip = oT.Descrip
                    .PagoMonto = mtoigtf
                    .IGTF = True
                End With
                t.lPays.Add(noR)
                pagos.Add(noR)
            Case Else
                ' The chosen code's entry is booked as an ordinary payment, with IGTF left False.
                Dim oT = oListIGTF.Where(Function(p) p.CodIP = cbPagoIGTF.SelectedValue).First
                Dim noR As New CydeTra.cPay
                With noR
                    .PagoNro = oT.Nro
                    .PagoCod = oT.CodIP
                    .PagoDescrip = oT.Descrip
                    .PagoMonto = mtoigtf
                    .IGTF = False
                End With
                t.lPays.Add(noR)
                pagos.Add(noR)

        End Select
        ' The transaction is written back before the post, but only this click's payments are sent
        ' in the list.
        FiscalApp.oTransERP = t
        rpta = SpoolerQueries.putIGTF(FiscalApp, pagos)
        If rpta.EsError = False Then
            rta = True
            Me.Close()
        Else
            ' What this click added is taken back, so a retry adds the payment once.
            t.lPays.RemoveAll(AddressOf pagos.Contains)
            If cbPagoIGTF.SelectedValue = "CANCELADO_DIVISA" Then t.CancelE -= mtoigtf
            App.SharedServices.TextLogger.TXTLogJson("Pago IGTF: " & rpta.ErrorMsg)
            MsgBox(rpta.ErrorMsg, MsgBoxStyle.OkOnly, "Aviso")
        End If
    End Sub

    Private Sub FrmPagos_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Also blocks closing from the window button until a post succeeds.
        If Not rta Then e.Cancel = True
    End Sub

End Class
