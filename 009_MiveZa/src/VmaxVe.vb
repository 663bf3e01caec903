' Drives a Vmax fiscal printer through one shared COM object: it opens and closes the port, reads
' the serial, RIF, status and counters, prints X and Z reports and non-fiscal slips, and prints a
' fiscal sale. PrintDocFiscal runs the sale in a fixed order: ValidateLimits, getEstadoImpresora,
' OpenDocument, PrintItems, then CloseDocument. Each step runs only if the one before it
' succeeded, and any failure ends in Cancelar. Every method shares oVmaxFiscalP, whose Retorno*
' properties hold the result of the last query. The steps of a sale also share lProgP, a log of
' driver return codes in which 0 means success.
Imports CydeTra
Imports CydeTra.cCydeTra

Public Class VmaxVe

    ''' <summary>
    ''' Single printer connection used by every method; each Retorno* property read here is
    ''' refreshed by the Obtener call made just before it in the same method.
    ''' </summary>
    Private Shared oVmaxFiscalP As New VmaxComVe.VmaxComClass()


    ''' <summary>
    ''' Per-document log of driver return codes, replaced at the start of PrintDocFiscal and
    ''' returned to the caller in WSObjeto or in the failure response.
    ''' </summary>
    Private Shared lProgP As New List(Of String)

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns "11" when AbrirPuerto reports 0, otherwise an error text; callers must compare the
    ''' text, since no exception is raised.
    ''' </summary>
    Public Shared Function OpenP(oConf As cConfig) As String
        Dim nInTime As Integer = oVmaxFiscalP.AbrirPuerto(oConf.Puerto)
        Dim sTip As String = ""
        If nInTime = 0 Then
            sTip = "11"
        Else
            sTip = "Error : No se pudo abrir el puerto "
        End If

        Return sTip

    End Function

    Public Shared Sub CloseP()
        ' The close result is read but not checked or returned.
        Dim nInTime As Integer = oVmaxFiscalP.CerrarPuerto()
    End Sub

    Public Shared Function GetSerial() As String

        ' NoModel is set to the error text before the query, so it still reads as an error if the
        ' call below throws.
        App.FiscalGlobals.NoModel = "Error : No se pudo abrir el puerto "
        Dim nInTime As Integer = oVmaxFiscalP.ObtenerReporteInformativo()
        Dim s As String = oVmaxFiscalP.RetornoMI.sSerial
        ' A null serial makes s?.Length Nothing, which the If treats as False, so null and empty
        ' serials both give the error text.
        App.FiscalGlobals.NoModel = If(s?.Length > 0, s, "Error : No se pudo abrir el puerto ")
        ' PrinterModel is set only when a serial was read. Otherwise it is cleared.
        App.FiscalGlobals.PrinterModel = If(s?.Length > 0, "¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡¡", "")
        Return App.FiscalGlobals.NoModel

    End Function

    ''' <summary>
    ''' Reads the RIF from the informative report; null becomes "" and the placeholder "J00000000"
    ''' is returned as "Error".
    ''' </summary>
    Public Shared Function getId() As String

        Dim nInTime As Integer = oVmaxFiscalP.ObtenerReporteInformativo()
        Dim Rif As String = If(oVmaxFiscalP.RetornoMI.sRif, "")
        Return If(Rif = "J00000000", "Error", Rif)

    End Function

    ''' <summary>
    ''' The first field of the result is "11" only when the raw status is "Z", the raw status for a
    ''' listed bit pattern, and "NN" otherwise, including when the query fails.
    ''' </summary>
    Public Shared Function getEstadoImpresora() As cEstadoImpresora

        Dim nInTime As Integer = oVmaxFiscalP.ObtenerEstadoImpresora()
        Dim sTiEst As String = "Desconocido"
        Dim sSTB As String = "NN"

        If nInTime = 0 Then
            sTiEst = oVmaxFiscalP.RetornoStatusImpresora.sStatus
            sSTB = dTB(sTiEst)
        End If

        If sTiEst = "Z" Then
            Return cEstadoImpresora.Create("11", "Se debe realizar REPORTE Z" & vbCrLf)
        End If

        ' sSTB is the concatenated binary ASCII code of each status character, built by dTB; it
        ' stays "NN" when ObtenerEstadoImpresora fails, which falls to Case Else.
        Select Case sSTB

            Case "1100001000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("La impresora está OFF-LINE" & vbCrLf, sSTB))
            Case "1100011000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("Se introdujo un comando y los datos de dirección no son válidos" & vbCrLf, sSTB))
            Case "1100101000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("Existe un error de comunicación" & vbCrLf, sSTB))
            Case "1100111000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("Se ha recibido un comando no válido" & vbCrLf, sSTB))
            Case "1101001000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("El dispositivo se encuentra lleno" & vbCrLf, sSTB))
            Case "1101011000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("La unidad de corte automática de papel no funciona correctamente" & vbCrLf, sSTB))
            Case "1101101000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("Error de memoria" & vbCrLf, sSTB))
            Case "1101111000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("Error de Reloj" & vbCrLf, sSTB))
            Case "1111001000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("Superó el límite de operaciones" & vbCrLf, sSTB))
            Case "1111011000"
                Return cEstadoImpresora.Create(sTiEst, String.Format("No se puede deshacer" & vbCrLf, sSTB))

            Case Else
                Return cEstadoImpresora.Create("NN", String.Format("Estado DesconocidoBITS : ({0}) " & vbCrLf, sSTB))
        End Select

    End Function

    ''' <summary>
    ''' Refreshes the counters and returns the last opened invoice in parentheses, e.g. 123 gives
    ''' "(123)".
    ''' </summary>
    Public Shared Function GetUltFact() As String
        Dim nInTime As Integer = oVmaxFiscalP.ObtenerContadores()
        Return String.Format("({0})", oVmaxFiscalP.RetornoContadores.uiUltFacturaAbierta)
    End Function

    Public Shared Function GetUltNC() As String
        Dim nInTime As Integer = oVmaxFiscalP.ObtenerContadores()
        Return String.Format("({0})", oVmaxFiscalP.RetornoContadores.uiUltNCAbierta)
    End Function


    Public Shared Sub putCopy(t As cTransaccion)
    End Sub

    ''' <summary>
    ''' Returns the next Z number, e.g. a last Z of 41 gives 42.
    ''' </summary>
    Public Shared Function GetZReportNumber() As Integer
        Dim nInTime As Integer = oVmaxFiscalP.ObtenerReporteMf("")
        Return CInt(oVmaxFiscalP.RetornoMF.uiUltNumZ + 1)
    End Function


    ''' <summary>
    ''' Always 0, so the MaxZ check in ValidateLimits compares only the current document's total.
    ''' </summary>
    Public Shared Function getAcumIF(Optional sTipo As String = "A") As Decimal
        getAcumIF = 0
    End Function

    Public Shared Function getPagDoc() As Decimal
        getPagDoc = 0
    End Function

    Public Shared Function getProg() As List(Of String)
        Return New List(Of String)
    End Function


    Public Shared Sub PrintXReport()
        Dim nInTime As Integer = oVmaxFiscalP.ReporteX()
    End Sub

    Public Shared Sub PrintZReport()
        Dim nInTime As Integer = oVmaxFiscalP.ReporteZ()
    End Sub

    ''' <summary>
    ''' Prints a fixed four-line non-fiscal slip between AbrirDNF and CerrarDNF; no return code is
    ''' checked.
    ''' </summary>
    Public Shared Sub NoFiscalIF()

        Dim nInTime As Integer = 0
        nInTime = oVmaxFiscalP.AbrirDNF()
        nInTime = oVmaxFiscalP.TextoNoFiscal("SISTEMA POS")
        nInTime = oVmaxFiscalP.TextoNoFiscal("--NO_FISCAL--")
        nInTime = oVmaxFiscalP.TextoNoFiscal("VALIDO PARA CONTROLES INTERNOS")
        nInTime = oVmaxFiscalP.TextoNoFiscal("--NO_FISCAL--")
        nInTime = oVmaxFiscalP.CerrarDNF()

    End Sub

    ''' <summary>
    ''' Prints each string as one non-fiscal line; an empty list still opens and closes the slip.
    ''' </summary>
    Public Shared Sub NoFiscalIF(lImp As List(Of String))

        Dim nInTime As Integer = 0
        nInTime = oVmaxFiscalP.AbrirDNF()

        For Each sLin As String In lImp
            nInTime = oVmaxFiscalP.TextoNoFiscal(sLin)
        Next

        nInTime = oVmaxFiscalP.CerrarDNF()

    End Sub

    Public Shared Sub SendPrintTarj()
    End Sub

    Public Shared Sub SendTarj(Pag As CydeTra.cIntrPagoImpFiscal)
    End Sub


    ''' <summary>
    ''' For "AB" this gives "1000001" &amp; "1000010" = "10000011000010"; PadLeft(4) only pads codes
    ''' below 8, so most characters add 6 or 7 digits.
    ''' </summary>
    Private Shared Function dTB(sText As String) As String
        Dim sRet As String = ""
        Dim sCar As String = ""
        Dim nLn As Integer = Len(sText)
        For i As Integer = 1 To nLn
            sCar = Mid(sText, i, 1)
            sRet = sRet & Convert.ToString(Asc(sCar), 2).PadLeft(4, "0"c)
        Next
        Return sRet
    End Function

    ''' <summary>
    ''' Returns a limit error code, a full success response with the log, a failure response after
    ''' Cancelar, or an empty cRespProv when the printer status is not "11".
    ''' </summary>
    Public Shared Function PrintDocFiscal(oTF As cCydeTra) As cRespProv

        Dim oTE As cTransERP = oTF.oTransERP
        Dim nInTime As UInt32
        Dim orv As New cRespProv()
        Dim ori As cRespItem = cRespItem.ctr("", 0)
        Dim bMon As Boolean = False

        ' A non-zero code (1, 2 or 3) from ValidateLimits is returned before the printer is
        ' touched.
        Dim nErr As Integer = ValidateLimits(oTF)

        If nErr <> 0 Then
            Return cRespProv.ctr(nErr)
        End If

        Dim oEI As cEstadoImpresora = getEstadoImpresora()

        lProgP = New List(Of String)
        ' Only a first status field of "11" lets the document be printed; any other status skips
        ' to the empty response at the end.
        If oEI.EstadoNumero = "11" Then

            ' Each step needs the previous one: if opening fails, ori keeps its initial value and
            ' bMon stays False, so the else branch cancels.
            orv = OpenDocument(oTF)
            If orv.Apertura = True Then ori = PrintItems(oTF)
            If ori.Procesado = True Then bMon = CloseDocument(oTF)

            If orv.Apertura And ori.Procesado And bMon Then

                If oTE.ImprimirMerchant?.Length > 0 Then
                    ' vbCrLf is listed first so "\r\n" splits as one break instead of leaving an
                    ' empty line between \r and \n.
                    Dim lImp As List(Of String) = New List(Of String)(oTE.ImprimirMerchant.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None))
                    NoFiscalIF(lImp)
                End If

                orv.WSObjeto = lProgP
                Return orv
            Else
                ' Cancels the partly printed document; the cancel code is logged, and the response
                ' reports which of the three stages passed.
                nInTime = oVmaxFiscalP.Cancelar()
                lProgP.Add($"Formato del pago : {nInTime}")
                Return cRespProv.ctr(orv.Apertura, ori.Procesado, bMon, ori, lProgP)
            End If

        End If

        Return cRespProv.ctr()

    End Function


    ''' <summary>
    ''' Returns 1 when this document exceeds MaxDoc, 2 when accumulated plus document exceeds MaxZ,
    ''' 3 when any item's quantity times price exceeds MaxItem, else 0; with Supervisar off it
    ''' always returns 0. For example, with MaxDoc 1000, TGravable 800 and TExento 300, the sum of
    ''' 1100 returns 1.
    ''' </summary>
    Private Shared Function ValidateLimits(oTF As CydeTra.cCydeTra) As Integer

        Dim oTE As cTransERP = oTF.oTransERP
        Dim oConfFisc As cConfig = oTF.oConfig

        If oConfFisc.Supervisar Then

            Dim dAcumIF As Decimal = getAcumIF(oTE.TipoFac)
            System.Threading.Thread.Sleep(500)

            If (oTE.TGravable + oTE.TExento) > oConfFisc.topesIF.MaxDoc Then
                Return 1
            ElseIf dAcumIF + oTE.TGravable + oTE.TExento > oConfFisc.topesIF.MaxZ Then
                Return 2
            Else
                Dim nCant As Integer = oTE.lItemsTrans.Where(Function(x As cItemTrans) (x.Cantidad * x.Precio) > oConfFisc.topesIF.MaxItem).Count
                If nCant > 0 Then Return 3
            End If

        End If

        Return 0

    End Function

    Private Shared Function OpenDocument(oTF As cCydeTra) As cRespProv
        Dim oTE As cTransERP = oTF.oTransERP
        Dim oConfFisc As cConfig = oTF.oConfig
        Dim nInTime, nInVal As UInt32
        ' TipoFac "F" opens document type 105; every other type, including "D", uses 108.
        Dim nTip As Integer = If(oTE.TipoFac = "F", 105, 108)

        Dim sNFac As String = ""
        Dim sNCon As String = ""
        Dim sSer As String = ""
        Dim sFch As String = ""

        If oTE.TipoFac = "D" Then
            ' CInt then CStr drops leading zeros, e.g. "00123" becomes "123".
            sNFac = CStr(CInt(oTE.oReferencia.NumeroF))
            sNCon = oTE.oReferencia.NumeroP
            ' "F" gives the full date and time pattern and "d" the short date, both in the current
            ' culture.
            sSer = oTE.oReferencia.Fecha.ToString("F")
            sFch = oTE.oReferencia.Fecha.ToString("d")
        End If

        nInTime = oVmaxFiscalP.AbrirCF(oTE.Descrip, oTE.oClient.ID3, nTip, sNFac, sNCon, sSer, sFch, 40)

        lProgP.Add($"Formato del pago : {nInTime} , Apertura de documento( {oTE.Descrip} , {oTE.oClient.ID3} , {nTip} , {sNFac} , {sNCon} , {sSer} , {sFch} , 40")

        ' The ERP number is printed as "--N--" and the invoice number is read whether or not
        ' AbrirCF returned 0.
        oVmaxFiscalP.TextoNoFiscal($"--{oTE.NumeroD}--")
        nInVal = oVmaxFiscalP.RetornoAbrirFactura.uiNumeroFactura

        If nInTime = 0 Then
            ' NoModel here is whatever GetSerial last stored.
            Return cRespProv.ctr($"Factura abierta : {nInVal}", App.FiscalGlobals.NoModel, "")
        Else
            Return cRespProv.ctr()
        End If

    End Function

    Private Shared Function PrintItems(oTF As cCydeTra) As cRespItem

        Dim oTE As cTransERP = oTF.oTransERP

        Dim nInTime As UInt32
        Dim nIva As String = "110"
        Dim nCant, nPCio As String
        Dim sPrds As String = ""

        Dim nFac As Integer = 0

        Dim Desc2 As String

        Dim lDet As String() = FiscalCatalog.getLImpDetalle()
        ' Keeps the configured print options whose id is in the detail catalog, in configuration
        ' order, and that order sets the text order below.
        Dim lImp As List(Of cImprimir) = oTF.oConfig.LImp.Where(Function(x As cImprimir) lDet.Contains(x.id)).ToList()
        Dim oResp As New cRespItem()

        For Each v As cItemTrans In oTE.lItemsTrans

            sPrds = ""
            ' "F3" and "F" use no group separators, so removing "," only matters in a
            ' comma-decimal culture: 2.5 becomes "2,500" and then "2500", and 10.25 becomes
            ' "10,25" and then "1025".
            nCant = v.Cantidad.ToString("F3").Replace(",", "")
            nPCio = v.Precio.ToString("F").Replace(",", "")
            ' Exempt items are sent with IVA 0, all others with their TipoIVA.
            nIva = If(v.EsExento <> 0, 0, v.TipoIVA)

            Desc2 = v.Descrip1

            For Each h As cImprimir In lImp
                Select Case h.id
                    Case "Producto"
                        ' "Producto" replaces Desc2, so a Descuento or Promocion text added by an
                        ' option listed earlier is lost.
                        Desc2 = $"{v.CodItem} {v.Descrip1}"
                    Case "Descuento"
                        If v.Descrip2.Length > 0 Then Desc2 &= $"{v.Descrip2}"
                    Case "Promocion"
                        If v.Descrip3.Length > 0 Then Desc2 &= $"{v.Descrip3}"
                    Case "Lote"
                        If v.Descrip4.Length > 0 Then sPrds &= $"{v.Descrip4}"
                    Case "SKU"
                        If v.Descrip5.Length > 0 Then sPrds &= $"{v.Descrip5}"
                    Case "Color"
                        If v.Descrip6.Length > 0 Then sPrds &= $"{v.Descrip6}"
                    Case "Dcto_Color"
                        If v.Descrip7.Length > 0 Then sPrds &= $"{v.Descrip7}"
                    Case "Serial"
                        If v.Descrip8.Length > 0 Then sPrds &= $"{v.Descrip8}"
                    Case "Cantidad_Serial"
                        If v.Descrip9.Length > 0 Then sPrds &= $"{v.Descrip9}"
                    Case "Sabores"
                        If v.Descrip10.Length > 0 Then sPrds &= $"{v.Descrip10}"
                    Case "Descuento_T"
                        If v.DescuentoPorc <> 0 Then
                        End If
                    Case "Refer"
                        If v.Refere.Length > 0 Then sPrds &= $"{v.Refere}"
                    Case "Flex1"
                        If v.EsServ = 0 Then sPrds &= $"FLEX IMEI : {v.Existen}"
                    Case "Fecha_Vence_Flex2"
                        If v.NroLote.Length > 0 Then sPrds &= $"{v.NroLote}"
                    Case "Flex3"
                        If v.PuestoI.Length > 0 Then sPrds &= $"{v.PuestoI}"
                    Case "Flex4"
                        If v.MecaCod.Length > 0 Then sPrds &= $"[{v.MecaCod}{v.MecaDescrip}]"
                    Case "Seriales"
                        If v.DEsSeri = 1 Then
                            For Each t As cItemSerial In oTE.lItemsSerials.Where(Function(x As cItemSerial) x.CodItem = v.CodItem And x.NroLinea = v.NroLinea).ToList()
                            Next
                        End If
                End Select
            Next

            nInTime = oVmaxFiscalP.Item(Desc2, nCant, nPCio, nIva, "105", 40)

            lProgP.Add($"Formato del pago : {nInTime} , Cod-{v.CodItem} , Linea-{v.NroLinea} , Desc2->{Desc2}, Desc1->{sPrds}  , Cantidad->{nCant}  , Precio->{nPCio}  , IVA->{nIva}")

            ' The first rejected item stops the loop and reports its code and line; items already
            ' sent stay on the open document for the caller to cancel.
            If (nInTime <> 0) Then Return cRespItem.ctr(v.CodItem, v.NroLinea)

            ' Extra item details print as a non-fiscal line right after their item.
            If sPrds.Length > 0 Then oVmaxFiscalP.TextoNoFiscal($"{sPrds}")
            ' With no items the loop never runs and the New cRespItem() default is returned.
            oResp = cRespItem.ctr()
        Next

        Return oResp
    End Function

    Private Shared Function CloseDocument(oTF As cCydeTra) As Boolean

        Dim oTE As cTransERP = oTF.oTransERP
        Dim nInTime, nInVal, nInTot, nInCerr As UInt32
        nInTime = 0
        nInVal = 0
        nInTot = 0
        nInCerr = 0

        Dim lImp As String()

        Dim db, b, c, d As String

        lImp = FiscalCatalog.getLImpCierre()

        ' Splits the document discount into exempt and IVA types 1, 2 and 3, each as the group's
        ' TotalItem sum times DescuentosPorc / 100. For example, exempt items of 200 at 10% send
        ' "20.00".
        If oTE.Descuentos > 0 Then
            db = (((oTE.lItemsTrans.Where(Function(x As cItemTrans) x.EsExento = 1).Sum(Function(x As cItemTrans) x.TotalItem)) * oTE.DescuentosPorc) / 100).ToString("F").Replace(",", "")
            b = (((oTE.lItemsTrans.Where(Function(x As cItemTrans) x.EsExento <> 1 AndAlso x.TipoIVA = 1).Sum(Function(x As cItemTrans) x.TotalItem)) * oTE.DescuentosPorc) / 100).ToString("F").Replace(",", "")
            c = (((oTE.lItemsTrans.Where(Function(x As cItemTrans) x.EsExento <> 1 AndAlso x.TipoIVA = 2).Sum(Function(x As cItemTrans) x.TotalItem)) * oTE.DescuentosPorc) / 100).ToString("F").Replace(",", "")
            d = (((oTE.lItemsTrans.Where(Function(x As cItemTrans) x.EsExento <> 1 AndAlso x.TipoIVA = 3).Sum(Function(x As cItemTrans) x.TotalItem)) * oTE.DescuentosPorc) / 100).ToString("F").Replace(",", "")
            nInCerr = oVmaxFiscalP.DescuentoCF("TODO", db, b, c, d, "110")
        End If

        nInTot = oVmaxFiscalP.Subtotal()
        lProgP.Add($"Subtotal : {nInTot}")

        ' A failed subtotal ends the close before notes and payments; PrintDocFiscal then cancels.
        If nInTot <> 0 Then Return False

        ' Closing texts print in configuration order, and their return codes are not checked.
        For Each a As cImprimir In oTF.oConfig.LImp.Where(Function(x As cImprimir) lImp.Contains(x.id)).ToList()
            Select Case a.id
                Case "Notas1"
                    If oTE.Notas1.Length > 0 Then nInTime = oVmaxFiscalP.TextoNoFiscal(oTE.Notas1)
                Case "Notas2"
                    If oTE.Notas2.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas2)
                Case "Notas3"
                    If oTE.Notas3.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas3)
                Case "Notas4"
                    If oTE.Notas4.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas4)
                Case "Notas5"
                    If oTE.Notas5.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas5)
                Case "Notas6"
                    If oTE.Notas6.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas6)
                Case "Notas7"
                    If oTE.Notas7.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas7)
                Case "Notas8"
                    If oTE.Notas8.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas8)
                Case "Notas9"
                    If oTE.Notas9.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas9)
                Case "Notas10"
                    If oTE.Notas10.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal(oTE.Notas10)
                Case "Packing"
                    ' E.g. MtoTotal 120 with Factor 4 prints "30 en 4 Und".
                    If oTE.Factor > 1 Then nInCerr = oVmaxFiscalP.TextoNoFiscal($"{(oTE.MtoTotal / oTE.Factor)} en {oTE.Factor} Und")
                Case "Orden_Compra"
                    If oTE.OrdenC?.Length > 0 Then nInCerr = oVmaxFiscalP.TextoNoFiscal($"Orden de Compra : {oTE.OrdenC}")
                Case "Total_Dolar"
                    ' Total_Dolar divides by MaxAmount and Total_Bifs multiplies: MtoTotal 100 and
                    ' MaxAmount 4 print 25 and 400.
                    nInCerr = oVmaxFiscalP.TextoNoFiscal($"TOTAL DOLAR  USD {(oTE.MtoTotal / App.FiscalGlobals.MaxAmount)}")
                Case "Total_Bifs"
                    nInCerr = oVmaxFiscalP.TextoNoFiscal($"TOTAL BIFS USD {(oTE.MtoTotal * App.FiscalGlobals.MaxAmount)}")
                Case "Codigo_Vendedor"
                    nInCerr = oVmaxFiscalP.TextoNoFiscal($"({oTE.CodUsua})  {oTE.CodVend}")
                Case "Nombre_Vendedor"
                    nInTime = oVmaxFiscalP.TextoNoFiscal($"({oTE.CodUsua})  {oTE.DescVend}")
            End Select
        Next

        ' Each positive amount is sent as its own payment; each code overwrites nInVal and none is
        ' checked.
        If oTE.CancelE > 0 Then nInVal = oVmaxFiscalP.PagoCF(oTE.CancelE.ToString("F").Replace(",", ""), "EFECTIVO", 1)
        If oTE.CancelC > 0 Then nInVal = oVmaxFiscalP.PagoCF(oTE.CancelC.ToString("F").Replace(",", ""), "CHEQUE", 1)
        If oTE.CancelT > 0 Then nInVal = oVmaxFiscalP.PagoCF(oTE.CancelT.ToString("F").Replace(",", ""), "TARJETA", 1)
        If oTE.Credito > 0 Then nInVal = oVmaxFiscalP.PagoCF(oTE.Credito.ToString("F").Replace(",", ""), "CREDITO", 1)

        System.Threading.Thread.Sleep(250)

        ' Only the result of Cerrar decides whether the document counts as closed.
        nInCerr = oVmaxFiscalP.Cerrar()
        lProgP.Add($"Cierre : {nInCerr}")
        If nInCerr <> 0 Then Return False

        Return True

    End Function


End Class
