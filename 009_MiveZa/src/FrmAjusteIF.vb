' Builds and submits an adjustment document, an invoice for an increase or a credit note for a
' decrease, from amounts typed into the form. Whenever focus leaves an amount field, the tax of
' each rate band and the grand total are recomputed and kept in form fields. The adjust button
' then builds the document header through AumDSG, which calls AumItemsDSG for the lines and reads
' those stored taxes and total. After confirmation, the document goes to the printer dispatcher.
' The amounts must therefore have been left at least once before the button is pressed, or the
' stored total is stale.
Imports TalteRex.Extensiones
Imports CydeTra
Public Class FrmAjusteIF
    ''' <summary>The document types of the adjustment: an increase is an invoice, a decrease a credit note.</summary>
    Private Class TipoComp
        Public Const AumentoFac As String = "F"
        Public Const DisminucionNC As String = "D"
    End Class
    ''' <summary>The tax kinds of a line (cItemTrans.TipoIVA): exempt and the rates A, B, C.</summary>
    Private Enum TipoTax As Short
        Exento = 0
        TarifaA = 1
        TarifaB = 2
        TarifaC = 3
    End Enum
    ''' <summary>The operator and seller code of the adjustment, and the item code of the non-creditable line.</summary>
    Private Const OpFiscal As String = "OPFISCAL"
    Private Const SinDerechoC As String = "SDC"
    ''' <summary>
    ''' Both objects are replaced on Load; the instances created here only hold until then.
    ''' </summary>
    Dim oConfig As New cConfig
    Dim oTAXES As New SATAXESajuste
    ''' <summary>
    ''' Tax amounts per band, rounded to two decimals by the Leave handler and read again by AumDSG
    ''' for the IGTF line.
    ''' </summary>
    Dim AumA As Decimal = 0
    Dim AumB As Decimal = 0
    Dim AumC As Decimal = 0
    Dim AumIGTF As Decimal = 0
    ''' <summary>
    ''' Grand total of the adjustment, including taxes; it is shown in the confirmation message and
    ''' sent as CancelE.
    ''' </summary>
    Dim Total As Decimal = 0
    ''' <summary>
    ''' Set by the caller before the form loads; it is shown in a label and copied into the document
    ''' reference.
    ''' </summary>
    Public sNumeroP As String

    Private Sub FrmAjusteIF_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        lbNumeroP.Text = sNumeroP
        With cbTransaccion.Items
            .Clear()
            .Add("AUMENTO")
            .Add("DISMINUCION")
        End With
        cbTransaccion.SelectedIndex = 0
        oConfig = App.ConfigStore.LoadConfig()
        oTAXES = SpoolerQueries.getSATAXES()

        lbBA.Text = String.Format("Base Imp A {0}%", oTAXES.TaxA)
        lbBB.Text = String.Format("Base Imp B {0}%", oTAXES.TaxB)
        lbBC.Text = String.Format("Base Imp C {0}%", oTAXES.TaxC)
        lbBIGTF.Text = String.Format("Base Imp F {0}%", oTAXES.TaxIGTF)
        ' A band whose rate is zero is disabled, so its base stays at its starting value and no
        ' line is built for it.
        doFA.Enabled = oTAXES.TaxA > 0
        doFB.Enabled = oTAXES.TaxB > 0
        doFC.Enabled = oTAXES.TaxC > 0
        doFIGTF.Enabled = oTAXES.TaxIGTF > 0
        doFIGTF.Enabled = oTAXES.TaxIGTF > 0
        Total = 0
    End Sub

    Private Sub doFA_Leave(sender As Object, e As System.EventArgs) Handles doFA.Leave, doFB.Leave, doFC.Leave, doFE.Leave, doFIGTF.Leave, doFP.Leave
        ' Base times rate percent, rounded half away from zero, passed through stNum and back with
        ' CDec. For example, a base of 100.05 at a rate of 16 gives 16.008, which rounds to 16.01.
        AumA = CDec(Math.Round(doFA.Value * oTAXES.TaxA / 100, 2, MidpointRounding.AwayFromZero).stNum)
        AumB = CDec(Math.Round(doFB.Value * oTAXES.TaxB / 100, 2, MidpointRounding.AwayFromZero).stNum)
        AumC = CDec(Math.Round(doFC.Value * oTAXES.TaxC / 100, 2, MidpointRounding.AwayFromZero).stNum)
        AumIGTF = CDec(Math.Round(doFIGTF.Value * oTAXES.TaxIGTF / 100, 2, MidpointRounding.AwayFromZero).stNum)

        lbTaxFA.Text = AumA.stNum
        lbTaxFB.Text = AumB.stNum
        lbTaxFC.Text = AumC.stNum
        lbTaxFIGTF.Text = AumIGTF.stNum
        ' The exempt, non-creditable and taxed bases are summed with their taxes. Only the IGTF
        ' tax is added, not its base. With exempt 10, non-creditable 5 and base A 100 at 16, the
        ' total is 131.
        Total = CDec(doFE.Value + doFP.Value + doFA.Value + AumA + doFB.Value + AumB + doFC.Value + AumC + AumIGTF)
        lbTotal.Text = Total.stNum()
    End Sub

    Private Sub btAjuste_Click(sender As System.Object, e As System.EventArgs) Handles btAjuste.Click
        Dim vcFun As New cCydeTra
        ' The document is built before the invoice-number check, from whatever values the fields
        ' hold now.
        vcFun.oTransERP = AumDSG()
        vcFun.oConfig = oConfig
        ' An invoice number is required only for AUMENTO, index 0; a DISMINUCION may go out
        ' without one.
        If txNumeroF.Text.Length = 0 And cbTransaccion.SelectedIndex = 0 Then
            MsgBox("Debe indicar el Numero de Factura", MsgBoxStyle.OkOnly, App.ProgramSettings.ProgramInfo.sNombre)
            Exit Sub
        Else
            Dim res As MsgBoxResult = MsgBox(String.Format("¿Desea generar la {0} para  {1}?", cbTransaccion.Text, Total.stNum), MsgBoxStyle.YesNo, App.ProgramSettings.ProgramInfo.sNombre)
            If res = MsgBoxResult.Yes Then
                ' The form is disabled while the dispatcher processes the document, so no second
                ' submission can start.
                Me.Enabled = False
                Dim res1 As Boolean = App.PrinterDispatcher.ReprocessTransaction(vcFun)
                ' A true result adds an empty string to the message, while false appends "sin
                ' Autorizacion".
                Dim resp As MsgBoxResult = MsgBox(String.Format("Documento registrado {0}", If(res1, "", "sin Autorizacion")), MsgBoxStyle.OkOnly, App.ProgramSettings.ProgramInfo.sNombre)
                Me.Enabled = True
            End If
        End If
    End Sub
    Private Function AumDSG() As cTransERP
        Dim dsg As New cTransERP
        ' Header amount without taxes: the sum of the exempt, non-creditable and three taxed
        ' bases, without the IGTF base.
        Dim MontoT As Decimal = CDec(doFE.Value + doFP.Value + doFA.Value + doFB.Value + doFC.Value)
        Dim oClient As New cClient
        With oClient
            .ID3 = "J000000000"
            .Direc1 = ""
            .Direc2 = ""
            .Telef = ""
        End With
        With dsg
            ' Index 0 maps to the invoice code "F"; any other index maps to the credit-note code
            ' "D".
            .TipoFac = If(cbTransaccion.SelectedIndex = 0, TipoComp.AumentoFac, TipoComp.DisminucionNC)
            ' The document number comes from the current date and time in the default string
            ' format. It is computed again, independently, in AumItemsDSG.
            .NumeroD = String.Format("DV{0}", Now)

            .oClient = oClient
            .Descrip = txCliente.Text
            .Direc1 = "N/A"
            .CancelE = Total
            .CancelA = Decimal.Zero
            .CancelC = Decimal.Zero
            .CancelI = Decimal.Zero
            .CancelT = Decimal.Zero
            .CodUsua = OpFiscal
            .CodVend = OpFiscal
            .DescVend = "Ajuste Bancario"
            .MontoItems = MontoT
            .Monto = MontoT
            .TExento = CDec(doFE.Value)
            .TGravable = CDec(doFA.Value + doFB.Value + doFC.Value)
            .iPagDesc = App.PrinterDispatcher.LoadPaymentInterface()
            .OrdenC = ""
        End With
        Dim ord As New cReferencia
        With ord
            .NumeroF = txNumeroF.Text
            .Fecha = Now
            .NumeroP = sNumeroP
        End With
        dsg.oReferencia = ord
        Dim cliente2 As New cClient
        ' This block fills the same oClient object again, so its Direc1 ends up as "N/A" instead
        ' of the empty string set earlier.
        With oClient
            .Descrip = txCliente.Text
            .Direc1 = "N/A"
            .Direc2 = ""
            .Direc3 = ""
            .DescripExt = ""
            .Telef = ""
        End With

        dsg.oClient = oClient
        dsg.lItemsTrans = AumItemsDSG()
        ' The item-tax list is always empty; IGTF travels only in lTAXES.
        dsg.lItemsTax = New List(Of cTax)
        ' An IGTF entry is attached only for a positive IGTF base. MtoTax holds the rate, Monto
        ' the tax amount computed on Leave.
        If doFIGTF.Value > 0 Then
            Dim itemTaxC As New cTax With {
               .CodSucu = "00000",
               .TipoFac = dsg.TipoFac,
               .NumeroD = "",
               .CodTaxs = "IGTF",
               .Monto = AumIGTF,
               .MtoTax = oTAXES.TaxIGTF,
               .TGravable = CDec(doFIGTF.Value)
            }
            dsg.lTAXES = New List(Of cTax) From {itemTaxC}
        End If

        Return dsg
    End Function
    Private Function AumItemsDSG() As List(Of cItemTrans)
        ' Same type rule as the header, so header and lines agree on the document type.
        Dim TipoF As String = If(cbTransaccion.SelectedIndex = 0, TipoComp.AumentoFac, TipoComp.DisminucionNC)
        Dim Numerod As String = String.Format("DV{0}", Now)
        Dim lItemsTrans As New List(Of cItemTrans)
        ' Each line is added only when its amount is positive; zero or negative entries produce no
        ' line, and all zeros give an empty list.
        If doFE.Value > 0 Then
            Dim itemFE As New cItemTrans
            With itemFE
                .TipoFac = TipoF
                .Numerod = Numerod
                .CodItem = "A"
                .Descrip1 = "Aumento"
                .Cantidad = 1
                .Precio = CDec(doFE.Value)
                .TipoIVA = TipoTax.Exento
                .MtoTax = 0
                .TotalItem = CDec(doFE.Value)
                .EsServ = 1
                .EsExento = 1
            End With
            lItemsTrans.Add(itemFE)
        End If
        If doFP.Value > 0 Then
            Dim itemFE As New cItemTrans
            With itemFE
                .TipoFac = TipoF
                .Numerod = Numerod
                .CodItem = SinDerechoC
                .Descrip1 = "Sin Derecho a Credito"
                .Cantidad = 1
                .Precio = CDec(doFP.Value)
                .TipoIVA = TipoTax.Exento
                .MtoTax = 0
                .TotalItem = CDec(doFP.Value)
                .EsServ = 1
                ' Also exempt at zero tax, but marked with EsExento 2 rather than 1 and with its
                ' own item code, so it stays apart from the plain exempt line.
                .EsExento = 2
            End With
            lItemsTrans.Add(itemFE)
        End If
        If doFA.Value > 0 Then
            Dim itemFA As New cItemTrans
            With itemFA
                .TipoFac = TipoF
                .Numerod = Numerod
                .CodItem = "A"
                .Descrip1 = "Base Imp A"
                .Cantidad = 1
                .Precio = CDec(doFA.Value)
                .TipoIVA = TipoTax.TarifaA
                ' For taxed lines MtoTax carries the rate percent, and TotalItem is the base
                ' without tax.
                .MtoTax = oTAXES.TaxA
                .TotalItem = CDec(doFA.Value)
            End With
            lItemsTrans.Add(itemFA)
        End If
        If doFB.Value > 0 Then
            Dim itemFB As New cItemTrans
            With itemFB
                .TipoFac = TipoF
                .Numerod = Numerod
                .CodItem = "B"
                .Descrip1 = "Base Imp B"
                .Cantidad = 1
                .Precio = CDec(doFB.Value)
                .TipoIVA = TipoTax.TarifaB
                .MtoTax = oTAXES.TaxB
                .TotalItem = CDec(doFB.Value)
            End With
            lItemsTrans.Add(itemFB)
        End If
        If doFC.Value > 0 Then
            Dim itemFC As New cItemTrans
            With itemFC
                .TipoFac = TipoF
                .Numerod = Numerod
                .CodItem = "C"
                .Descrip1 = "Base Imp C"
                .Cantidad = 1
                .Precio = CDec(doFC.Value)
                .TipoIVA = TipoTax.TarifaC
                .MtoTax = oTAXES.TaxC
                .TotalItem = CDec(doFC.Value)
            End With
            lItemsTrans.Add(itemFC)
        End If

        Return lItemsTrans
    End Function

    Private Sub FrmAjusteIF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter moves focus to the next control by simulating Tab, which also fires the Leave
        ' recalculation; Escape closes the form without submitting.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub
End Class
