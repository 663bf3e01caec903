' Drives a fiscal printer through BematechPrinterApi to print sales invoices and credit notes, and
' offers helper calls for reports, counters, serial and version data, status and error display.
' PrintDocFiscal checks status with getEstadoImpresora, then runs TxFst_Factura_Inic,
' TxFst_Item_det and TxFst_Pagos in that order, and each step runs only when the one before it
' succeeded. On success it reads the document and Z numbers; otherwise it cancels the open
' document. The shared list lRetorno collects a log line for each printer call across those steps
' and is returned in the response, and the shared iRetorno holds the last printer return code.
' VerificaRetornoImpresora turns a return code and the printer's status bytes into message boxes
' and a Boolean.
Imports System.Text.RegularExpressions
Imports TalteRex.Extensiones
Imports CydeTra
Imports App

Public Class BematechVE

    ''' <summary>
    ''' Holds the return code from the counter, serial and cancel calls.
    ''' </summary>
    Private Shared Estado_Respuesta As Integer
    ''' <summary>
    ''' Log of printer calls for the current document. PrintDocFiscal replaces it with a new list at
    ''' the start and the TxFst steps append to it, so lines from one document do not mix with the
    ''' previous one's.
    ''' </summary>
    Private Shared lRetorno As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Last return code from the printer, shared between steps. TxFst_Factura_Inic reads it after
    ''' its Select to decide success, and 1 counts as success throughout.
    ''' </summary>
    Private Shared iRetorno As Integer = 0

    ''' <summary>
    ''' Prints one fiscal document from oTF and returns a cRespProv carrying each step's outcome and
    ''' the log.
    ''' </summary>
    Public Shared Function PrintDocFiscal(ByVal oTF As cCydeTra) As CydeTra.cRespProv
        Dim oTrans As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig
        lRetorno = New List(Of String)
        ' Keeps only the active print options. This replaces LImp on the config object itself, so
        ' any later reader of oConfig also sees the filtered list.
        oConfig.LImp = oConfig.LImp.Where(Function(x) x.act).ToList
        Dim rp = New cRespProv
        ' Placeholder item result, used when the header step fails and no items are sent.
        Dim ri = cRespItem.ctr("", 0)
        Dim pagosOk = False

        ' As shown, getEstadoImpresora always sets EstadoNumero to "4", so the printing branch
        ' runs. Any other value would skip printing and fall through to the empty response at the
        ' end.
        Dim oEi As cEstadoImpresora = getEstadoImpresora()
        Select Case oEi.EstadoNumero
            Case "4", "5"
                rp = TxFst_Factura_Inic(oTrans)
                ' Items are sent only after the header opened, and payments only after the item
                ' step reports processed. Each gate leaves the later flags False.
                If (rp.Apertura) Then
                    ri = TxFst_Item_det(oTF)
                End If
                If ri.Procesado Then
                    pagosOk = TxFst_Pagos(oTF)
                End If

                ' On the success path it reads the last document number for this type and the next
                ' Z number. For example, a printer count of 41 gives "ZRep#:42".
                If rp.Apertura = True And ri.Procesado = True And pagosOk = True Then
                    rp.Numero = TxFst_Ult_Fact(oTrans)
                    rp.NumeroZ = String.Format("ZRep#:{0}", GetZNumber())
                    rp.WSObjeto = lRetorno
                    Return rp
                End If

                ' When any step fails, the open coupon is cancelled. The return carries the three
                ' flags, the failed item and the log, so the caller can tell which step stopped.
                Dim nTrans As Integer = BematechPrinterApi.BematechFiAnulaCupon()
                lRetorno.Add(String.Format("Factura Cancelada NumeroTF:{0}", nTrans))
                Return cRespProv.ctr(rp.Apertura, ri.Procesado, pagosOk, ri, lRetorno)
        End Select

        Return cRespProv.ctr()
    End Function

    ''' <summary>
    ''' Opens the document header: a sales receipt for "FAC" or a credit note for "NC", using client
    ''' and reference data from oTrans.
    ''' </summary>
    Private Shared Function TxFst_Factura_Inic(ByVal oTrans As cTransERP) As CydeTra.cRespProv

        Select Case oTrans.TipoFac
            Case "FAC"
                Dim RIF As String = oTrans.oClient.ID3
                Dim Nombre As String = oTrans.Descrip
                ' Joins both address lines and cuts the result to 133 characters; for example,
                ' "Av. Sur" and "Local 3" give "Av. Sur, Local 3".
                Dim Dir As String = Left(oTrans.Direc1 & ", " & oTrans.Direc2, 133)
                Dim iResp As Integer = BematechPrinterApi.BematechFiAbreComprobanteDeVentaEx(RIF, Nombre, Dir)
                ' Values are written back to oTrans after the call, so whatever the variables hold
                ' at that point replaces the originals.
                oTrans.Descrip = Nombre
                oTrans.oClient.ID3 = RIF
                iRetorno = iResp
                ' Shows any printer error to the user; the Boolean it returns is not used for this
                ' method's result.
                Dim chk As Boolean = VerificaRetornoImpresora("", "", iRetorno, ".: TxFst_Apertura_Documento_Inic :.")
            Case "NC"
                Dim fechaF As Date = oTrans.oReferencia.Fecha
                ' Carriage returns are removed from the name before it reaches the printer.
                Dim Nombre As String = oTrans.Descrip.Replace(Chr(13), "")
                Dim nroFactura As String = oTrans.oReferencia.NumeroP
                Dim RIF As String = oTrans.oClient.ID3
                ' The referenced invoice date is split into two-digit day, two-digit month and
                ' four-digit year strings.
                Dim FD As String = fechaF.ToString("dd")
                Dim FM As String = fechaF.ToString("MM")
                Dim FY As String = fechaF.ToString("yyyy")

                ' "HH" is the 24-hour clock, so 15:30 sends "15" and "30".
                Dim HH As String = fechaF.ToString("HH")
                Dim MM As String = fechaF.ToString("mm")
                Dim SS As String = fechaF.ToString("ss")
                ' Keeps the last six characters of the referenced fiscal number; for example,
                ' "00012345" gives "012345".
                Dim ZFac As String = Right(oTrans.oReferencia.NumeroF, 6)
                Dim iResp As Integer = BematechPrinterApi.BematechFiAbreNotaDeCredito(Nombre, nroFactura, RIF, FD, FM, FY, HH, MM, SS, ZFac)
                oTrans.oClient.ID3 = RIF
                oTrans.oReferencia.NumeroP = nroFactura
                iRetorno = iResp
                VerificaRetornoImpresora("", "", iRetorno, ".: TxFst_Apertura_Documento_Inic :.")
        End Select

        ' Success means the last open call returned 1. In that case the response carries
        ' "Secuencia:0" and the serial stored in FiscalGlobals.NoModel; otherwise the empty
        ' response is returned.
        If iRetorno = 1 Then
            Return cRespProv.ctr(String.Format("Secuencia:{0}", 0), FiscalGlobals.NoModel, "")
        End If

        Return cRespProv.ctr
    End Function

    ''' <summary>
    ''' Sends each line item of the transaction, optionally with extra description lines. Returns
    ''' the empty item response when all items succeed, or one that names the first failing item.
    ''' </summary>
    Private Shared Function TxFst_Item_det(ByVal oTF As cCydeTra) As cRespItem
        Dim oTrans As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig
        Dim r As New cRespItem
        ' These flags are declared outside the item loop and are cleared at the start of each
        ' item.
        Dim iDescAct As Boolean
        Dim iLotAct As Boolean

        ' Only print options whose id appears in the detail catalog are considered. Positions 1
        ' and 2 of that catalog select the second and third descriptions.
        Dim LImpDetalle As String() = FiscalCatalog.getLImpDetalle
        Dim LImp As List(Of cImprimir) = oConfig.LImp.Where(Function(x) LImpDetalle.Contains(x.id)).ToList

        For Each it In oTrans.lItemsTrans
            iDescAct = False
            iLotAct = False
            'Verifica si el item es Excento
            Dim tax As String = ""
            ' Exempt or zero-tax items use the "I" code. Otherwise the tax text from stDO has its
            ' periods stripped and is left-padded to five characters; for example, "16.00" gives
            ' "01600".
            If it.EsExento = 1 Or it.MtoTax = 0 Then
                tax = "I"
            Else
                tax = it.MtoTax.stDO.Replace(".", "").PadLeft(5, "0")
            End If

            'Separator descriptions
            Dim Unidad As String = ""
            ' Three decimals with the period removed, e.g. 2.5 gives "2500". ToString uses the
            ' invariant culture's period, which the Replace strips.
            Dim cantidad As String = it.Cantidad.ToString("0.000", System.Globalization.CultureInfo.InvariantCulture).Replace(".", "")
            ' Price text from stDO with periods removed, the same digit form used for the tax and
            ' the quantity.
            Dim price As String = it.Precio.stDO.Replace(".", "")
            Dim Desc1 As String = it.Descrip1

            ' Extra descriptions are appended in LImp order with "{IFS}" between them. Each is
            ' added only when its option is active and its text is not empty.
            For Each c In LImp
                Select Case c.id
                    Case LImpDetalle(1)
                        If c.act And it.Descrip2.Length > 0 Then
                            iDescAct = True
                            Desc1 += "{IFS}" & it.Descrip2
                        End If
                    Case LImpDetalle(2)
                        If c.act And it.Descrip3.Length > 0 Then
                            iLotAct = True
                            Desc1 += "{IFS}" & it.Descrip3
                        End If
                End Select
            Next

            ' The extended text, cut to 200 characters, is sent before the sale call it belongs
            ' to, and only when an extra line was added.
            If iDescAct Or iLotAct Then
                Dim sdesc As String = Left(Desc1, 200)
                iRetorno = BematechPrinterApi.BematechFiAumentaDescricaoItem(sdesc)
            End If

            ' Code and short description are cut to 13 and 29 characters for the sale call.
            Dim cod As String = Left(it.CodItem, 13)
            Dim desc As String = Left(it.Descrip1, 29)

            iRetorno = BematechPrinterApi.BematechFiVendeArticulo(cod, desc, tax, Unidad, cantidad, 2, price, "%", " ")
            ' One log line per item records the return code with the item's data, including the
            ' item that fails.
            Dim rTrans As String = String.Format("Estado_Respuesta:{0} Codigo PLU:{1} Nro de Linea:{2} Descripcion:{3} Precio Unit:{4} Monto Total:{5} IvaRep:{6} IvaMto:{7}", iRetorno, it.CodItem, it.NroLinea, Desc1, cantidad, price, it.EsExento, it.MtoTax)
            lRetorno.Add(rTrans)

            ' An item succeeds only when the printer returns 1. The first failure records that
            ' item's code and line and stops the loop, so later items are never sent.
            If iRetorno = 1 Then
                r = cRespItem.ctr
            Else
                r = cRespItem.ctr(it.CodItem, it.NroLinea)
                Exit For
            End If
        Next


        Return r
    End Function

    ''' <summary>
    ''' Closes the document: opens the subtotal, sends each payment kind, adds the closing comment
    ''' and finishes. Returns True only when each of these calls returns 1.
    ''' </summary>
    Private Shared Function TxFst_Pagos(ByVal oTF As cCydeTra) As Boolean
        Dim oTrans As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig

        Dim LImpCierre As String() = FiscalCatalog.getLImpCierre
        Dim r As Integer = 0
        ' Only closing options whose id is in the closing catalog are used for the comment text
        ' built below.
        Dim LImp As List(Of cImprimir) = oConfig.LImp.Where(Function(x) LImpCierre.Contains(x.id)).ToList


        'GRAVABLE
        If oTrans.TGravableIGTF > 0 Then
            Dim stg As String = oTrans.TGravableIGTF.stDO.Replace(".", "")
            r = BematechPrinterApi.BematechFiIniciaCierreCuponIGTF(stg)
            lRetorno.Add(String.Format("Codigo:{0} Base Impuesto:{1}", r, oTrans.TGravableIGTF.stDO))
        Else
            Dim stDesPer As String = ((oTrans.Descuentos * 100) / oTrans.MontoItems).stDO.Replace(".", "")
            Dim Mensa As String = "0.00"
            r = BematechPrinterApi.BematechFiIniciaCierreCupon(Mensa, "$", stDesPer)
            lRetorno.Add(String.Format("Codigo:{0} Impuestos:{1}", r, stDesPer))
        End If
        'EFECTIVO
        Dim sMonto As String
        ' A failed payment clears pagosOk, but the remaining payments are still sent.
        Dim pagosOk As Boolean = True
        ' Each payment kind is sent only when its amount is positive. It uses the description from
        ' iPagDesc and the stDO amount text with periods removed.
        If oTrans.CancelE > 0 Then
            sMonto = oTrans.CancelE.stDO.Replace(".", "")
            iRetorno = BematechPrinterApi.BematechFiEfectuaFormaPago(oTrans.iPagDesc.Efectivo, sMonto)
            lRetorno.Add(String.Format("Codigo:{0} Efectivo:{1} Monto:{2}", iRetorno, oTrans.iPagDesc.Efectivo, sMonto))
            If iRetorno <> 1 Then pagosOk = False
        End If

        'CHEQUE
        If oTrans.CancelC > 0 Then
            sMonto = oTrans.CancelC.stDO.Replace(".", "")
            iRetorno = BematechPrinterApi.BematechFiEfectuaFormaPago(oTrans.iPagDesc.Cheque, sMonto)
            lRetorno.Add(String.Format("Codigo:{0} Cheque:{1} Monto:{2}", iRetorno, oTrans.iPagDesc.Cheque, sMonto))
            If iRetorno <> 1 Then pagosOk = False
        End If

        'ADELANTO EFECTIVO
        If oTrans.CancelA > 0 Then
            sMonto = oTrans.CancelA.stDO.Replace(".", "")
            iRetorno = BematechPrinterApi.BematechFiEfectuaFormaPago(oTrans.iPagDesc.Adelando, sMonto)
            lRetorno.Add(String.Format("Codigo:{0} Adelanto:{1} Monto:{2}", iRetorno, oTrans.iPagDesc.Adelando, sMonto))
            If iRetorno <> 1 Then pagosOk = False
        End If

        'IMPUESTO
        If oTrans.CancelI + oTrans.RetenIVA > 0 Then
            sMonto = (oTrans.CancelI + oTrans.RetenIVA).stDO.Replace(".", "")
            iRetorno = BematechPrinterApi.BematechFiEfectuaFormaPago(oTrans.iPagDesc.Impuesto, sMonto)
            lRetorno.Add(String.Format("Codigo:{0} Impuesto:{1} Monto:{2}", iRetorno, oTrans.iPagDesc.Impuesto, sMonto))
            If iRetorno <> 1 Then pagosOk = False
        End If

        'CREDITO
        If oTrans.Credito > 0 Then
            sMonto = oTrans.Credito.stDO.Replace(".", "")
            iRetorno = BematechPrinterApi.BematechFiEfectuaFormaPago(oTrans.iPagDesc.Credito, sMonto)
            lRetorno.Add(String.Format("Codigo:{0} Credito:{1} Monto:{2}", iRetorno, oTrans.iPagDesc.Credito, sMonto))
            If iRetorno <> 1 Then pagosOk = False
        End If

        'TARJETA MONTO
        If oTrans.CancelT > 0 Then
            For Each p In oTrans.lPays.Where(Function(x) Not x.IGTF)
                sMonto = p.PagoMonto.stDO.Replace(".", "")
                Dim PagoDescrip As String = Left(p.PagoDescrip, 16)
                iRetorno = BematechPrinterApi.BematechFiEfectuaFormaPago((PagoDescrip), sMonto)
                lRetorno.Add(String.Format("Codigo:{0} TARJETA:{1} Monto:{2}", iRetorno, Left(p.PagoDescrip, 16), sMonto))
                If iRetorno <> 1 Then pagosOk = False
            Next
        End If

        ' The closing comment starts with "- " and the document number. It then adds text for each
        ' closing option id found in LImp, in LImp order.
        Dim strComentH As String = String.Format("- {0}", oTrans.NumeroD)
        For Each c In LImp
            Select Case c.id
                Case LImpCierre(0)
                    ' Notes are added only when not empty, and each one ends with "{IFS}".
                    If oTrans.Notas1.Length > 0 Then
                        strComentH += oTrans.Notas1 & "{IFS}"
                    End If
                Case LImpCierre(1)
                    If oTrans.Notas2.Length > 0 Then
                        strComentH += oTrans.Notas2 & "{IFS}"
                    End If
                Case LImpCierre(2)
                    If oTrans.Notas3.Length > 0 Then
                        strComentH += oTrans.Notas3 & "{IFS}"
                    End If
                Case LImpCierre(3)
                    If oTrans.Notas4.Length > 0 Then
                        strComentH += oTrans.Notas4 & "{IFS}"
                    End If
                Case LImpCierre(4)
                    If oTrans.Notas5.Length > 0 Then
                        strComentH += oTrans.Notas5 & "{IFS}"
                    End If
                Case LImpCierre(5)
                    If oTrans.Notas6.Length > 0 Then
                        strComentH += oTrans.Notas6 & "{IFS}"
                    End If
                Case LImpCierre(6)
                    If oTrans.Notas7.Length > 0 Then
                        strComentH += oTrans.Notas7 & "{IFS}"
                    End If
                Case LImpCierre(7)
                    If oTrans.Notas8.Length > 0 Then
                        strComentH += oTrans.Notas8 & "{IFS}"
                    End If
                Case LImpCierre(8)
                    If oTrans.Notas9.Length > 0 Then
                        strComentH += oTrans.Notas9 & "{IFS}"
                    End If
                Case LImpCierre(9)
                    If oTrans.Notas10.Length > 0 Then
                        strComentH += oTrans.Notas10 & "{IFS}"
                    End If
                Case LImpCierre(10)
                    ' Sum of quantities with two decimals; for example, items of 2 and 1.5 give
                    ' "Cantidad de Articulos: 3.50".
                    strComentH += String.Format("Cantidad de Articulos: {0:0.00}", oTrans.lItemsTrans.Sum(Function(x) x.Cantidad))
                Case LImpCierre(11)
                    strComentH += String.Format("Articulos VS Unds: {0:0.00}", oTrans.MtoTotal * FiscalGlobals.MaxAmount)
                Case LImpCierre(12)
                    ' The price and factor line is added only when Factor is above 1; for example,
                    ' a total of 200 with factor 4 gives "Prec: 50.00 Fact: 4.00".
                    If oTrans.Factor > 1 Then strComentH += String.Format("Prec: {0:0.00} Fact: {1:0.00}", oTrans.MtoTotal / oTrans.Factor, oTrans.Factor) & "{IFS}"
                Case LImpCierre(13)
                    strComentH += String.Format("Atendido por:{0} / {1}", oTrans.CodUsua, oTrans.CodVend)
            End Select

        Next
        Dim iFin As Integer = BematechPrinterApi.BematechFiFinalizarCierreCupon(strComentH)
        ' This logs iRetorno from the last payment call; iFin is not logged.
        lRetorno.Add(String.Format("Codigo:{0} Comentarios:{1}", iRetorno, strComentH))

        ' Waits 400 ms after the finish call before judging the result.
        System.Threading.Thread.Sleep(400)

        ' The subtotal, every payment and the finish call must return 1; then the drawer opens and
        ' True is returned.
        If (r = 1) AndAlso pagosOk AndAlso iFin = 1 Then
            ' The drawer opens only after a complete close. Its return goes into iRetorno but does
            ' not affect the result.
            iRetorno = BematechPrinterApi.BematechFiAccionaGaveta()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reads the fiscal document counter into a six-space buffer and left-pads it to eight
    ''' characters with zeros; for example, "001234" gives "00001234".
    ''' </summary>
    Public Shared Function GetUltNC() As String
        Dim NumFactAux As String = Space(6)
        Estado_Respuesta = BematechPrinterApi.BematechFiNumeroComprobanteFiscal(NumFactAux)
        Return NumFactAux.ToString.PadLeft(8, "0")
    End Function

    ''' <summary>
    ''' Uses the same counter call and padding as GetUltNC.
    ''' </summary>
    Public Shared Function GetUltFact() As String
        Dim NumFactAux As String = Space(6)
        Estado_Respuesta = BematechPrinterApi.BematechFiNumeroComprobanteFiscal(NumFactAux)
        Return NumFactAux.ToString.PadLeft(8, "0")
    End Function

    ''' <summary>
    ''' "FAC" reads through GetUltFact; every other type reads through GetUltNC.
    ''' </summary>
    Private Shared Function TxFst_Ult_Fact(ByVal oTrans As cTransERP) As String
        Return If(oTrans.TipoFac = "FAC", GetUltFact(), GetUltNC())
    End Function

    ''' <summary>
    ''' Always returns "0".
    ''' </summary>
    Public Shared Function OpenP() As String
        Try

        Catch ex As Exception
            Return "0"
        End Try

        Return "0"
    End Function

    Public Shared Sub CloseP()

    End Sub

    ''' <summary>
    ''' Reads the serial into a 15-space buffer. As a side effect, it sets FiscalGlobals.NoModel and
    ''' FiscalGlobals.PrinterModel.
    ''' </summary>
    Public Shared Function GetSerial() As String
        Dim serial As String = Space(15)
        Estado_Respuesta = BematechPrinterApi.BematechFiNumeroSerie(serial)
        ' The last ten characters of the trimmed serial become NoModel, and its first three select
        ' PrinterModel.
        FiscalGlobals.NoModel = Right(Trim(serial), 10)
        Debug.Print(String.Format("serial:{0}", FiscalGlobals.NoModel))

        ' For example, "1130001234" sets "VE". Any prefix other than "112" or "113" sets "BF-600".
        Select Case Left(FiscalGlobals.NoModel, 3)
            Case "112"
                FiscalGlobals.PrinterModel = "MVE"
            Case "113"
                FiscalGlobals.PrinterModel = "VE"
            Case Else
                FiscalGlobals.PrinterModel = "BF-600"
        End Select

        Return FiscalGlobals.NoModel
    End Function

    ''' <summary>
    ''' Reads the id into an 18-space buffer and returns it trimmed. On any exception it logs the
    ''' message and returns "0".
    ''' </summary>
    Public Shared Function getId() As String

        Try
            Dim sid As String = Space(18)
            Dim serial As String = Space(15)
            Dim iRet As Integer = BematechPrinterApi.BematechFiCGCIE(sid, serial)
            Debug.Print(String.Format("id:{0}", sid))

            Return Trim(sid)
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format("Error:{0}", ex.Message))
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Returns the DLL version text from an 18-space buffer without trimming, so trailing spaces
    ''' are kept.
    ''' </summary>
    Public Shared Function getVersionDLL() As String
        Dim sid As String = Space(18)
        Dim iRet As Integer = BematechPrinterApi.BematechFiVersionDll(sid)

        ' This removes colons and commas but keeps digits, periods and letters; e.g. "1,20" gives
        ' "120".
        Dim str As String = Regex.Replace(sid, "[:,]", "")
        Return str
    End Function
    ''' <summary>
    ''' Applies the same colon and comma removal as getVersionDLL, here to the firmware version.
    ''' </summary>
    Public Shared Function getVersionFirmware() As String
        Dim sid As String = Space(18)
        Dim iRet As Integer = BematechPrinterApi.BematechFiVersionFirmware(sid)

        Dim str As String = Regex.Replace(sid, "[:,]", "")
        Return str
    End Function
    ''' <summary>
    ''' Returns two lines: "MODELO" with the DLL version and "FIRMWARE" with the firmware version.
    ''' </summary>
    Public Shared Function getFlag() As List(Of String)
        Dim l As List(Of String) = New List(Of String)
        l.Add(String.Format("MODELO {0}", getVersionDLL))
        l.Add(String.Format("FIRMWARE {0}", getVersionFirmware))
        Return l
    End Function

    ''' <summary>
    ''' Returns the printer's reduction count plus one, which is the value PrintDocFiscal reports as
    ''' the current Z.
    ''' </summary>
    Public Shared Function GetZNumber() As Integer
        Dim NumZ As String = Space(4)
        Estado_Respuesta = BematechPrinterApi.BematechFiNumeroReducciones(NumZ)
        Return CInt(NumZ) + 1
    End Function

    ''' <summary>
    ''' Cancels the open coupon without showing any error.
    ''' </summary>
    Public Shared Sub putAnular()
        Estado_Respuesta = BematechPrinterApi.BematechFiAnulaCupon()
    End Sub
    ''' <summary>
    ''' Prints an X reading and shows any error; the return code is kept in SequenceNumber.
    ''' </summary>
    Public Shared Sub PrintXReport()
        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiLecturaX()
        Dim chk As Boolean = VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: REPORTE X :.")
    End Sub
    ''' <summary>
    ''' Requests the serial X reading, shows any error, waits one second and returns a new cReporteX
    ''' with no data filled in.
    ''' </summary>
    Public Shared Function getReporteX() As cReporteX
        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiLecturaXSerial()
        Dim chk As Boolean = VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: REPORTE Z :.")
        System.Threading.Thread.Sleep(1000)


        Return New cReporteX
    End Function
    ''' <summary>
    ''' Runs a Z reduction with empty range strings and shows any error.
    ''' </summary>
    Public Shared Sub PrintZReport()
        Dim sDesde As String = ""
        Dim sHasta As String = ""


        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiReduccionZ(sDesde, sHasta)
        VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: Reporte Z :.")

    End Sub

    ''' <summary>
    ''' Prints a managerial report containing the seller label, the model from
    ''' FiscalGlobals.PrinterModel and blank lines. It waits one second before closing the report,
    ''' and each step shows its errors.
    ''' </summary>
    Public Shared Sub NoFiscalIF()
        'NO FISCAL..................................................................................
        Dim cadena As String = ""
        'Imprimiendo cadena
        cadena += String.Format("VendedorX:{0}{1}{2}{3}{4}{5}{6}{7}{8}",
                                ControlChars.Cr,
                                ControlChars.Lf,
                                String.Format("Atendido por:{0}", FiscalGlobals.PrinterModel),
                                ControlChars.Cr,
                                ControlChars.Lf,
                                ControlChars.Cr,
                                ControlChars.Lf,
                                ControlChars.Cr,
                                ControlChars.Lf)

        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiInformeGerencial(cadena)
        VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: Reporte Z :.")

        System.Threading.Thread.Sleep(1000)

        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiCierraInformeGerencial()
        Dim chk As Boolean = VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: Reporte Z :.")

    End Sub

    ''' <summary>
    ''' Runs a Z reduction first, then sends the currency symbol change with a fixed string.
    ''' </summary>
    Public Shared Sub putMoneda()
        Dim sCambio1 As String = ""
        Dim sCambio2 As String = ""
        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiReduccionZ(sCambio1, sCambio2)
        Dim chk As Boolean = VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: Reporte Z :.")
        sCambio2 = "1&&&&&&&&&&&&&&&"
        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiCambiaSimboloMoneda(sCambio2)
    End Sub

    ''' <summary>
    ''' Queries the printer's status bytes and builds a text description from them. Each call also
    ''' reads the DLL and firmware versions and loads the payment interface.
    ''' </summary>
    Public Shared Function getEstadoImpresora() As cEstadoImpresora
        Dim s8, s4, s2 As Integer
        ' The call fills the three integers; only s4 and s2 are decoded.
        Dim n As Integer = BematechPrinterApi.BematechFiVerificaEstadoImpresora(s8, s4, s2)
        Dim EstadoNumero As String = "4"
        Dim EstadoDescripcion As String = ""
        Debug.Print(String.Format("{0}: E:{1} - E2:{2}", Now, s4, s2))

        ' Decodes only when the status call returned 1. Bits are tested from 128 down and
        ' subtracted in turn, and each set bit adds its text.
        If n = 1 Then
            '1
            If s4 >= 128 Then
                s4 = s4 - 128
                ' Each set s4 bit appends its text; e.g. s4 = 130 (128 + 2) carries both this
                ' and the paper-end text.
                EstadoDescripcion += "Se ha realizado al menos un documento fiscal "
            End If
            '2
            If (s4 >= 64) Then
                s4 = s4 - 64
                EstadoDescripcion += "Zeta Diaria ya emitida "
            End If
            '3
            If (s4 >= 32) Then
                s4 = s4 - 32
                EstadoDescripcion += "Cancelada la preventa actual "
            End If
            '4
            If (s4 >= 16) Then
                s4 = s4 - 16
                EstadoDescripcion += "RIF Registrado "
            End If
            '5
            If (s4 >= 8) Then
                s4 = s4 - 8
                EstadoDescripcion += "Se detecto error en la comunicacion Fiscal "
            End If
            '6
            If (s4 >= 4) Then
                s4 = s4 - 4
                EstadoDescripcion += "Ultimo comando ejecutado con error "
            End If
            '7-No Hay Papel
            If (s4 >= 2) Then
                s4 = s4 - 2
                EstadoDescripcion += "Final de Papel - No hay papel "
            End If
            '8
            If (s4 >= 1) Then
                s4 = s4 - 1
                EstadoDescripcion += "Fiscal no ha sido Inicializado "
            End If

            ' A space separates the s4 text from the s2 text when any s4 bit was set.
            EstadoDescripcion += If(EstadoDescripcion.Length > 0, " ", "")

            '1
            If (s2 >= 128) Then
                s2 = s2 - 128
                EstadoDescripcion += "Bloqueada FPAGO "
            End If
            '2
            If (s2 >= 64) Then
                s2 = s2 - 64
                EstadoDescripcion += "No Fiscal Abierta"
            End If
            '3
            If (s2 >= 32) Then
                s2 = s2 - 32
                EstadoDescripcion += "Comprobante Fiscal Abierta "
            End If
            '4
            If (s2 >= 16) Then
                s2 = s2 - 16
                EstadoDescripcion += "RIF cliente Registrado "
            End If
            '5
            If (s2 >= 8) Then
                s2 = s2 - 8
                EstadoDescripcion += "Ya se realizo la reduccion Z (cierre del dia) "
            End If
            '6
            If (s2 >= 4) Then
                s2 = s2 - 4
                EstadoDescripcion += "Se acepto NUMERO DE SERIAL"
            End If
            '7
            If (s2 >= 2) Then
                s2 = s2 - 2
                EstadoDescripcion += "Montos con 2 decimales "
            End If
            '8
            If (s2 >= 1) Then
                s2 = s2 - 1
                EstadoDescripcion += "Impresora Fiscal "
            End If

            ' When no bits are set, a fixed "SIN FACTURAR" text is used. When the paper-end bit is
            ' set, any open coupon is cancelled.
            If (EstadoDescripcion.Length = 0) Then
                EstadoNumero = "4"
                EstadoDescripcion = "SIN FACTURAR (DIFERENTE DE FISCAL/NO FISCAL"
            ElseIf EstadoDescripcion.Contains("Final de Papel - No hay papel ") Then
                BematechPrinterApi.BematechFiAnulaCupon()
            End If
            Dim stp As String = String.Format(".......: S2: {0} - S4: {1} EstadoDescripcion: {2}", s4, s2, EstadoDescripcion)
            Debug.Print(stp)
        End If
        Dim sVersDll = getVersionDLL()

        Dim sFw = getVersionFirmware

        ' When the payment interface is not set to save, the description is replaced. EstadoNumero
        ' stays "4" on every path.
        Dim oPago As cIntrPagoImpFiscal = PrinterDispatcher.LoadPaymentInterface()
        If oPago.save = False Then
            EstadoNumero = "4"
            EstadoDescripcion = "CONFIGURADA PARA NO FACTURAR"
        End If
        Return New cEstadoImpresora With {.EstadoNumero = EstadoNumero,
                .EstadoDescripcion = EstadoDescripcion,
                .RespuestaNumero = ""}
    End Function

    ''' <summary>
    ''' Cancels any open coupon and checks the result under the "RESET" title.
    ''' </summary>
    Public Shared Sub Reset()
        BematechPrinterApi.SequenceNumber = BematechPrinterApi.BematechFiAnulaCupon()
        VerificaRetornoImpresora("", "", BematechPrinterApi.SequenceNumber, ".: RESET :.")
    End Sub

    ''' <summary>
    ''' Returns True only when the code is not 0 or another negative value, the error code is not 21
    ''' and both status bytes are 0. Every other path returns the default False, mostly after a
    ''' message box.
    ''' </summary>
    Public Shared Function VerificaRetornoImpresora(ByVal Label As String, ByVal Contenido As String, ByVal Retorno As Integer, ByVal TituloVentana As String) As Boolean
        Dim ErrorCod As Integer
        Dim iEstado, iMensaje As Integer
        Dim Cadena As String = ""
        Dim RError As String = ""
        Dim Resp As Integer
        Dim msg As String = ""
        Dim prn As Integer

        ' A return of 0 shows err302 and leaves the result False. Only 1 or -27 query the
        ' printer's error bytes. Any other negative code is shown and leaves the result False;
        ' other codes leave them at 0, so the Else branch below returns True.
        If Retorno = 0 Then
            Resp = MsgBox(My.Resources.err302, MsgBoxStyle.Critical, TituloVentana)
            Exit Function
        ElseIf Retorno = 1 Or Retorno = -27 Then
            'buscar errores
            Resp = BematechPrinterApi.BematechFiRetornoImpresora(ErrorCod, iEstado, iMensaje)
            RError = Str(ErrorCod) & " / " & Str(iEstado) & " / " & Str(iMensaje)
        ElseIf Retorno < 0 Then
            Resp = MsgBox("Return: " & Str(Retorno), MsgBoxStyle.Critical, TituloVentana)
            Exit Function
        End If

        ' A non-empty Label sets prn, so the Label appears in the message built later.
        If (Label <> "") And Retorno <> 0 Then
            prn = 1
        End If

        ' Error code 21 shows err303 and returns False without decoding the bytes.
        If ErrorCod = 21 Then
            MsgBox(My.Resources.err303, MsgBoxStyle.Information, TituloVentana)
            Exit Function
        End If

        ' Any set status or error bit produces a message built from the bit texts; for example,
        ' iEstado 192 adds Som_Papel and then Slip.
        If iEstado <> 0 Or iMensaje <> 0 Then
            'Estado
            If iEstado >= 128 Then
                Cadena = My.Resources.Som_Papel
                iEstado = iEstado - 128
            End If
            If iEstado >= 64 Then
                Cadena = Cadena & " / " & My.Resources.Slip
                iEstado = iEstado - 64
            End If
            If iEstado >= 32 Then
                Cadena = Cadena & " / " & My.Resources.Rollos
                iEstado = iEstado - 32
            End If
            If iEstado >= 16 Then
                Cadena = Cadena & " / " & "|CAN"
                iEstado = iEstado - 16
            End If
            If iEstado >= 8 Then
                Cadena = Cadena & " / " & "|TO"
                iEstado = iEstado - 8
            End If
            If iEstado >= 4 Then
                Cadena = Cadena & " / " & "|BM"
                iEstado = iEstado - 4
            End If
            If iEstado >= 2 Then
                Cadena = Cadena & " / " & "|FM"
                iEstado = iEstado - 2
            End If
            If iEstado >= 1 Then
                Cadena = Cadena & " / " & "|FF"
                iEstado = iEstado - 1
            End If

            'Error
            If iMensaje >= 128 Then
                Cadena = My.Resources.C1
                iMensaje = iMensaje - 128
            End If
            If iMensaje >= 64 Then
                Cadena = Cadena & " / " & My.Resources.C2
                iMensaje = iMensaje - 64
            End If
            If iMensaje >= 32 Then
                Cadena = Cadena & " / " & My.Resources.C3
                iMensaje = iMensaje - 32
            End If
            If iMensaje >= 16 Then
                Cadena = Cadena & " / " & My.Resources.C4
                iMensaje = iMensaje - 16
            End If
            If iMensaje >= 8 Then
                Cadena = Cadena & " / " & My.Resources.C5
                iMensaje = iMensaje - 8
            End If
            If iMensaje >= 4 Then
                Cadena = Cadena & " / " & My.Resources.C6
                iMensaje = iMensaje - 4
            End If
            If iMensaje >= 2 Then
                Cadena = Cadena & " / " & My.Resources.C7
                iMensaje = iMensaje - 2
            End If
            If iMensaje >= 1 Then
                Cadena = Cadena & " / " & My.Resources.C8
                iMensaje = iMensaje - 1
            End If

            ' The message shows the three codes and the bit texts, plus the Label when prn is set.
            If prn <> 0 Then
                msg = "Return: " & RError & vbCrLf &
                      Cadena & vbCrLf &
                      Label
            Else
                msg = "Return: " & RError & vbCrLf &
                      Cadena
            End If
            Resp = MsgBox(msg, MsgBoxStyle.Information, TituloVentana)
        Else
            ' With clean status bytes, a message appears only when a Label is present, built from
            ' Label and Contenido; the result is then True.
            If prn <> 0 Then
                msg = Label & Contenido
            End If
            If msg <> "" Then
                Resp = MsgBox(msg, MsgBoxStyle.Information, TituloVentana)
            End If
            VerificaRetornoImpresora = True
        End If
    End Function

End Class
