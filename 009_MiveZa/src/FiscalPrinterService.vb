' Prints fiscal documents on a fiscal printer through one shared TfhkaNet Tfhka driver object,
' turning each transaction into text commands sent one at a time with SendCmd. OpenP must run
' first: it opens the port and caches the S1 and SV printer data that GetSerial, getId and
' SendTarj's model check rely on. PrintDocFiscal checks printer status, then runs PrintDocTrans
' (header), PrintItemTrans (item lines) and PrintDocCierre (comments, discount, payments), each
' only after the previous one succeeded, and finally reads the new document number. Every command
' sent during a print is added to LP, which is cleared at the start of each print and returned in
' the failure response. All state is Shared, so the class holds one connection and one print at a
' time.
Imports App
Imports TalteRex.Extensiones
Imports CydeTra

Public Class FiscalPrinterService

    ''' <summary>
    ''' Result of OpenFpCtrl; it is read only inside OpenP.
    ''' </summary>
    Private Shared outFiscalPrinter As Boolean
    ''' <summary>
    ''' SV data cached at open; its Model string becomes FiscalGlobals.PrinterModel.
    ''' </summary>
    Private Shared m_PrinterData As TfhkaNet.IF.SVPrinterData
    ''' <summary>
    ''' S1 data cached at open. Nothing means the port was never opened or the open failed, and
    ''' GetSerial and getId test for that.
    ''' </summary>
    Private Shared m_PrinterDataS1 As TfhkaNet.IF.PA.S1PrinterData
    Private Shared OutPanamaPrinter As Boolean
    Private Shared m_MaxString As cMaxString
    ''' <summary>
    ''' Set by each getPagDoc call. PrintDocCierre reads it right after its own call to that method.
    ''' </summary>
    Private Shared mPagDocOk As Boolean = False

    ''' <summary>
    ''' One driver instance for every method: OpenP opens its port and CloseP closes it.
    ''' </summary>
    Private Shared PrinterPanamaClass As New TfhkaNet.IF.PA.Tfhka

    ''' <summary>
    ''' Command log for the current print. Each Add is followed by SendCmd(LP.Last), so the last
    ''' entry is always the command just sent.
    ''' </summary>
    Private Shared LP As New List(Of String)
    ''' <summary>
    ''' Divisor applied to amounts before formatting. At 1, amounts pass through unchanged.
    ''' </summary>
    Private Shared ConvertDecimal As Integer = 1
    ''' <summary>
    ''' Zero-padded digit widths: 10 for item prices, 8 for quantities and 12 for payment amounts.
    ''' </summary>
    Private Shared EspDC As Integer = 10
    Private Shared EspCant As Integer = 8
    Private Shared EspMont As Integer = 12

    ''' <summary>
    ''' Returns "" whenever no exception is raised, even when OpenFpCtrl returns False. In that case
    ''' the S1 cache stays Nothing and GetSerial later returns "ERROR_5". Only an exception gives
    ''' "ERROR_5" here.
    ''' </summary>
    Public Shared Function OpenP(C As cConfig) As String
        Try
            ' Cleared first so that a failed open does not leave data from an earlier connection
            ' in place.
            m_PrinterDataS1 = Nothing
            outFiscalPrinter = PrinterPanamaClass.OpenFpCtrl(C.Puerto)

            'If the link to the fiscal printer was succesfully established
            If outFiscalPrinter Then
                'Gets any status information to be set into properties
                m_PrinterDataS1 = PrinterPanamaClass.GetS1PrinterData()
                m_PrinterData = PrinterPanamaClass.GetSVPrinterData()
                ' PrinterModel decides how many card slots SendTarj fills. It is also sent by
                ' NoFiscalIF.
                FiscalGlobals.PrinterModel = m_PrinterData.Model.ToString
            End If

            Return ""

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson($"Error al Intentar Abrir Puerto: {ex.Message} -> {ex.StackTrace}")
            Return "ERROR_5"
        End Try
    End Function

    ''' <summary>
    ''' A failure to close is logged, not raised.
    ''' </summary>
    Public Shared Function CloseP() As String
        CloseP = "ERROR_0"
        Try

            PrinterPanamaClass.CloseFpCtrl()

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson($"Error al cerrar Puerto: {ex.Message} -> {ex.StackTrace}")
        End Try

    End Function

    ''' <summary>
    ''' Uses the S1 data cached by OpenP, not a fresh read. Right keeps the last 10 characters, so
    ''' "AB0123456789" becomes "0123456789", and shorter values come back whole. The result is also
    ''' stored in FiscalGlobals.NoModel, which PrintDocTrans puts into its success response.
    ''' </summary>
    Public Shared Function GetSerial() As String
        If Not (IsNothing(m_PrinterDataS1)) Then
            FiscalGlobals.NoModel = Right(m_PrinterDataS1.RegisteredMachineNumber, 10)
            Return FiscalGlobals.NoModel
        End If

        Return "ERROR_5"

    End Function
    Public Shared Function getId() As String

        ' Returns the RUC from the cached S1 data, or "" if no open succeeded.
        If Not IsNothing(m_PrinterDataS1) Then Return m_PrinterDataS1.RUC

        Return ""

    End Function

    ''' <summary>
    ''' Performs a live status query. Error code "0" maps to an all-"0" result. Any other code
    ''' copies the code, builds a multi-line description and sets RespuestaNumero to "ERROR_10".
    ''' PrintDocFiscal prints only when EstadoNumero is "0".
    ''' </summary>
    Public Shared Function getEstadoImpresora() As cEstadoImpresora

        Dim PrinterStatus As TfhkaNet.IF.PrinterStatus = PrinterPanamaClass.GetPrinterStatus
        Dim oEI As New cEstadoImpresora

        If PrinterStatus.PrinterErrorCode = "0" Then
            With oEI
                .EstadoNumero = "0"
                .EstadoDescripcion = ""
                .RespuestaNumero = "0"
            End With
        Else
            With oEI
                .EstadoNumero = PrinterStatus.PrinterErrorCode
                .EstadoDescripcion = $"{vbLf}ESTADO DE IMPRESORA FISCAL{vbLf}{vbLf}Codigo Error {PrinterStatus.PrinterErrorCode}{vbLf}{PrinterStatus.PrinterErrorDescription}{vbLf}"
                .RespuestaNumero = "ERROR_10"
            End With
        End If

        Return oEI

    End Function

    ''' <summary>
    ''' Performs a fresh S1 read between two 250 ms pauses. The invoice counter is padded to 8
    ''' digits, so 123 becomes "00000123". If the read throws or returns Nothing, the result is the
    ''' one-character "0".
    ''' </summary>
    Public Shared Function GetUltFact() As String

        Dim lastDocumentNumber As String = CStr(0)

        Dim S1PrinterData As TfhkaNet.IF.PA.S1PrinterData = Nothing

        'Waits until data is sent
        Try
            Threading.Thread.Sleep(250)

            S1PrinterData = PrinterPanamaClass.GetS1PrinterData()

            Threading.Thread.Sleep(250)

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson($"No puede conectar con el puerto de la Impresora Fiscal: {ex.Message} -> {ex.StackTrace}")
        End Try

        If Not IsNothing(S1PrinterData) Then
            lastDocumentNumber = S1PrinterData.LastInvoiceNumber.ToString.PadLeft(8, "0")
        Else
            lastDocumentNumber = CStr(0)
        End If
        GetUltFact = lastDocumentNumber

    End Function
    ''' <summary>
    ''' Same steps as GetUltFact, using the credit-note counter.
    ''' </summary>
    Public Shared Function GetUltNC() As String

        Dim lastnotadebito As String = CStr(0)
        Dim S1PrinterData As TfhkaNet.IF.PA.S1PrinterData = Nothing

        'Waits until data is sent
        Try
            Threading.Thread.Sleep(250)
            S1PrinterData = PrinterPanamaClass.GetS1PrinterData()
            Threading.Thread.Sleep(250)

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson($"No puede conectar con el puerto de la Impresora Fiscal: {ex.Message} -> {ex.StackTrace}")
        End Try

        If Not IsNothing(S1PrinterData) Then
            lastnotadebito = S1PrinterData.LastCreditNoteNumber.ToString.PadLeft(8, "0")
        Else
            lastnotadebito = CStr(0)
        End If

        GetUltNC = lastnotadebito

    End Function
    ''' <summary>
    ''' Builds the command from the type name followed by the number twice: for example, FACTURA
    ''' with number 45 gives "FACTURA4545". Any Tipo other than "FACTURA" is treated as a credit
    ''' note. Only the send result is logged.
    ''' </summary>
    Public Shared Sub putCopy(t As cTransaccion)
        Dim iNumero As Integer = t.Numero
        Dim Archivo As String = "{0}{1}{2}"
        Dim nomTrans As String

        If t.Tipo <> "FACTURA" Then
            nomTrans = "NOTA DE CREDITO"
        Else
            nomTrans = "FACTURA"
        End If

        Dim Command As String = String.Format(Archivo, nomTrans, iNumero, iNumero)
        Dim OKPrinter As Boolean = PrinterPanamaClass.SendCmd(Command)
        SharedServices.TextLogger.TXTLogJson($"Imprimiendo Copia de Transaccion: {OKPrinter}")

    End Sub
    ''' <summary>
    ''' Fresh S1 read between pauses. Returns DailyClosureCounter plus one (41 gives 42), or 0 when
    ''' the read throws or returns Nothing.
    ''' </summary>
    Public Shared Function GetZClosureNumber() As Integer

        Dim Reg As TfhkaNet.IF.PA.S1PrinterData = Nothing
        Try
            Threading.Thread.Sleep(250)

            Reg = PrinterPanamaClass.GetS1PrinterData()
            Threading.Thread.Sleep(250)

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson($"Error en GetUltZ: {ex.Message} -> {ex.StackTrace}")
        End Try

        If Not IsNothing(Reg) Then
            Return Reg.DailyClosureCounter + 1
        End If

        Return 0

    End Function
    Public Shared Sub PrintXReport()
        PrinterPanamaClass.PrintXReport()
    End Sub
    Public Shared Sub PrintZReport()
        PrinterPanamaClass.PrintZReport()
    End Sub
    ''' <summary>
    ''' Sends "199" by itself, the same command that ends SendTarj. The result is not used.
    ''' </summary>
    Public Shared Sub printConfiguracion()
        Dim SendOK As Boolean = PrinterPanamaClass.SendCmd("199")
    End Sub

    ''' <summary>
    ''' Live S2 read returning AmountPayable, or 0 when no data comes back. PrintDocTrans calls it
    ''' before the header and PrintDocCierre after the payments.
    ''' </summary>
    Public Shared Function getPagDoc() As Decimal

        Dim oS2 As TfhkaNet.IF.PA.S2PrinterData = PrinterPanamaClass.GetS2PrinterData()
        ' mPagDocOk tells a failed read from nothing owed.
        mPagDocOk = Not IsNothing(oS2)
        If Not IsNothing(oS2) Then Return oS2.AmountPayable
        Return 0

    End Function

    Public Shared Sub SendTarj(Pag As cIntrPagoImpFiscal)

        ' Highest payment slot number that gets blanked. It defaults to 16 and is 24 for the
        ' listed models, which depends on OpenP having set PrinterModel.
        Dim iture As Integer = 16

        Select Case FiscalGlobals.PrinterModel
            Case "DP 40 K(FBE)-01", "DP 40(FBE)-01", "V88 KIOSK", "V88", "V86 KIOSK", "V86 RETAIL SE"
                iture = 24

        End Select

        ' Six fixed-code commands each carry a field cut to 14 characters by Left. Their results
        ' are kept but never checked.
        Dim Efectivo As Boolean = PrinterPanamaClass.SendCmd(String.Format("101{0}", Left(Pag.Efectivo, 14)))
        Dim Cheque As Boolean = PrinterPanamaClass.SendCmd(String.Format("102{0}", Left(Pag.Cheque, 14)))
        Dim Adelanto As Boolean = PrinterPanamaClass.SendCmd(String.Format("111{0}", Left(Pag.Adelando, 14)))
        Dim Impuesto As Boolean = PrinterPanamaClass.SendCmd(String.Format("112{0}", Left(Pag.Impuesto, 14)))
        Dim Credito As Boolean = PrinterPanamaClass.SendCmd(String.Format("122{0}", Left(Pag.Credito, 14)))
        Dim Tarjeta As Boolean = PrinterPanamaClass.SendCmd(String.Format("123{0}", Left(Pag.Tarjetas, 14)))

        ' One "121" command per configured card entry, with Nro padded to two digits and the
        ' description cut to 14 characters.
        For Each p As cIntTarImpFiscal In Pag.liPag
            Dim Pagos As Boolean = PrinterPanamaClass.SendCmd(String.Format("121{0}{1}", p.Nro.ToString.PadLeft(2, "0"), Left(p.Descrip, 14)))
        Next

        ' Blanks the slots from 7 plus the entry count up to iture. For example, three entries on
        ' a default model blank slots 10 through 16. The loop does not run when 7 plus the count
        ' exceeds iture.
        For i As Integer = 7 + Pag.liPag.Count To iture
            Dim Pagos As Boolean = PrinterPanamaClass.SendCmd(String.Format("121{0}{1}", i.ToString.PadLeft(2, "0"), ""))
        Next

        Dim paymentStatus As Boolean = PrinterPanamaClass.SendCmd("199")

    End Sub

    ''' <summary>
    ''' Sends "80", then two "81" text lines (the model, then a fixed label), then "89". Each result
    ''' overwrites SendOK and none is acted on.
    ''' </summary>
    Public Shared Sub NoFiscalIF()

        Dim SendOK As Boolean = False
        SendOK = PrinterPanamaClass.SendCmd("80")
        SendOK = PrinterPanamaClass.SendCmd($"81{FiscalGlobals.PrinterModel}")
        SendOK = PrinterPanamaClass.SendCmd($"81No Fiscal{vbLf}")

        SendOK = PrinterPanamaClass.SendCmd($"89")

    End Sub

    Public Shared Function PrintDocFiscal(oTF As cCydeTra) As cRespProv

        ' LP is emptied so that the list returned on failure holds only this print's commands.
        LP.Clear()

        ' Replaces the caller's configuration list with its active entries. The helpers below
        ' therefore see only active options, and the filter stays on oTF.oConfig after the call.
        oTF.oConfig.LImp = oTF.oConfig.LImp.Where(Function(Imp) Imp.act).ToList

        Dim rProv As New cRespProv
        Dim rItems As cRespItem = cRespItem.ctr("", 0)
        Dim rPagos As Boolean = False

        Dim i As Integer = 0
        If i = 0 Then

            Dim oEI As cEstadoImpresora = getEstadoImpresora()
            ' Only status "0" prints. Any other status falls through to the empty response at the
            ' end.
            Select Case oEI.EstadoNumero
                Case "0"
                    'Imprime Transaccion
                    rProv = PrintDocTrans(oTF)
                    'Imprime Datos Tefigo Items
                    If rProv.Apertura Then rItems = PrintItemTrans(oTF)
                    ' Each stage runs only if the previous one succeeded, so a rejected header
                    ' sends no items and a rejected item sends no payments.
                    If rItems.Procesado Then rPagos = PrintDocCierre(oTF)
                    If rProv.Apertura And rItems.Procesado And rPagos Then
                        ' The document number is read only after all three stages succeed.
                        rProv.Numero = getNumeroTrans(oTF.oTransERP)
                        Return rProv
                    End If

                    ' Partial failure: the response carries each stage's flag, the failing item
                    ' and the commands sent so far.
                    Return cRespProv.ctr(rProv.Apertura, rItems.Procesado, rPagos, rItems, LP)
            End Select
        Else
            Return cRespProv.ctr(i)
        End If

        Return cRespProv.ctr()

    End Function
    Private Shared Function PrintDocTrans(oTF As cCydeTra) As cRespProv

        Dim oTE As cTransERP = oTF.oTransERP
        ' True when an entry with id "0440" exists. The list is already limited to active entries,
        ' so the act test repeats that filter.
        Dim LimpAvanz As Boolean = oTF.oConfig.LImp.Where(Function(Imp) Imp.id = "0440" And Imp.act).ToList.Count > 0
        Dim cNC As Integer = 0
        Dim Proc As New cRespItem

        ' If the printer reports a nonzero amount payable before the header, "153" is sent first.
        If getPagDoc() > 0 Then
            PrinterPanamaClass.SendCmd($"153")
        End If

        ' Takes whichever is longer, the client's external description or the transaction
        ' description (for example "XYZ SA" over "XY"), turns line feeds into spaces and cuts the
        ' result to iRazonSocial.
        Dim razSocial As String = Left((If(oTE.oClient.DescripExt.Length > oTE.Descrip.Length, oTE.oClient.DescripExt, oTE.Descrip)).Replace(vbLf, " "), oTF.oConfig.MaxSt.iRazonSocial)

        LP.Add($"F{oTE.oClient.ID3}")
        Dim ok11 As Boolean = PrinterPanamaClass.SendCmd(LP.Last)
        LP.Add($"C{razSocial}")
        Dim ok12 As Boolean = PrinterPanamaClass.SendCmd(LP.Last)
        Dim ok13, ok14 As Boolean

        ' Address lines are numbered with cNC from 1. Without option 0440, one "91" line joins
        ' Direc1 and Direc2. With it, Direc1, Direc2 and Telef are joined and split by
        ' SplitXChar(38), and each piece gets its own numbered line. If the split yields no
        ' pieces, ok13 stays False and the header fails.
        If Not LimpAvanz Then
            cNC += 1
            LP.Add($"91{cNC}{oTE.Direc1}{oTE.Direc2}")
            ok13 = PrinterPanamaClass.SendCmd(LP.Last)
        Else
            For Each L As String In (String.Format("{0}{1}{2}", oTE.Direc1, oTE.Direc2, oTE.Telef)).SplitXChar(38)
                cNC += 1
                LP.Add($"91{cNC}{L}")
                ok13 = PrinterPanamaClass.SendCmd(LP.Last)
            Next
        End If

        cNC += 1
        LP.Add($"91{cNC}TELEFONO: {oTE.Telef}")
        ok14 = PrinterPanamaClass.SendCmd(LP.Last)

        cNC += 1
        LP.Add($"91{cNC}Cod: {oTE.NumeroD}")
        ok14 = PrinterPanamaClass.SendCmd(LP.Last)

        Select Case oTE.TipoFac
            ' Credit notes add three reference lines (92, 93, 94) with the referenced document's
            ' number, date and machine. ok19 ANDs their three results.
            Case "NOTA DE CREDITO"
                LP.Add($"92REFERENCIA: {oTE.oReferencia.NumeroD}")
                Dim ok19 As Boolean = PrinterPanamaClass.SendCmd(LP.Last)
                LP.Add($"93FECHA REF: {oTE.oReferencia.Fecha.stFecha}")
                ok19 = PrinterPanamaClass.SendCmd(LP.Last) And ok19
                LP.Add($"94MAQUINA REF: {oTE.oReferencia.NumeroP}")
                ok19 = PrinterPanamaClass.SendCmd(LP.Last) And ok19
                ok14 = ok14 And ok19

        End Select

        ' ok13 and ok14 keep only the last send of their group; a rejected credit-note reference
        ' line also fails the header.
        If ok11 = False Or ok12 = False Or ok13 = False Or ok14 = False Then
            ' PrintDocFiscal continues only when the Apertura flag of the returned response is
            ' set.
            PrintDocTrans = cRespProv.ctr
        Else
            PrintDocTrans = cRespProv.ctr(String.Format("INICIO TRANSACCION {0}", 0), FiscalGlobals.NoModel, "")
        End If

    End Function
    Private Shared Function PrintItemTrans(oTF As cCydeTra) As cRespItem

        Dim oTE As cTransERP = oTF.oTransERP
        Dim oCNF As cConfig = oTF.oConfig
        Dim Proc As New cRespItem
        ' Only active configuration entries whose ids are in the catalog's detail list drive the
        ' per-item options below.
        Dim lDetalle As String() = FiscalCatalog.getLImpDetalle()
        Dim LImpDet As List(Of cImprimir) = oCNF.LImp.Where(Function(Imp) lDetalle.Contains(Imp.id)).ToList
        oCNF.CMDGen = False

        'Recorre los Items de la Transaccion
        For Each itm As cItemTrans In oTE.lItemsTrans

            ' Pauses 250 ms before each item is sent.
            Threading.Thread.Sleep(250)

            Dim TaxnumAlpha As String = ""
            Dim CdTxnumAlpha As String = ""

            ' TipoIVA picks the tax prefix that starts the item command. Each rate has one prefix
            ' for invoices and another for credit notes, and unknown rates get a fallback.
            Select Case itm.TipoIVA
                Case 1
                    TaxnumAlpha = If(oTE.TipoFac = "FACTURA", "GRAVADO ¡", "7%N GRAVADO ¡")
                Case 2
                    TaxnumAlpha = If(oTE.TipoFac = "FACTURA", "EXENTO  \", "0% N GRAVADO \")
                Case 3
                    TaxnumAlpha = If(oTE.TipoFac = "FACTURA", "GRAVADO (", "10%N GRAVADO (")
                Case Else
                    TaxnumAlpha = If(oTE.TipoFac = "FACTURA", ";", "OTRO IMPUESTO")
            End Select

            ' Price and quantity become fixed-width digit strings with the decimal point removed.
            ' A quantity of 3 gives "3.00", then "300", then "00000300". The price is padded the
            ' same way to 10 digits after stDO formatting.
            Dim PricedivFact = (itm.Precio / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspDC, "0")
            Dim qtyitmFact = itm.Cantidad.ToString("F2").Replace(".", "").PadLeft(EspCant, "0")
            CdTxnumAlpha = TaxnumAlpha & PricedivFact & qtyitmFact

            Dim esPrint As Boolean
            Dim desPrint As Boolean
            Dim impPrint As Boolean
            Dim sCodItem As String
            Dim sDescripItem As String

            sCodItem = ""
            sDescripItem = itm.Descrip1

            ' Option 0020 puts "!" and the item code before the description. Options 0040 and 0410
            ' append Descrip2 and Descrip3 after ";" when they are non-empty. Only the description
            ' is cut to iItem; the code is not.
            For Each Imp As cImprimir In LImpDet
                Select Case Imp.id
                    Case "0020"
                        esPrint = True
                        sCodItem = $"!{itm.CodItem}"
                    Case "0040"
                        If itm.Descrip2.Length > 0 Then
                            desPrint = True
                            sDescripItem &= $";{itm.Descrip2}"
                        End If
                    Case "0410"
                        If itm.Descrip3.Length > 0 Then
                            impPrint = True
                            sDescripItem &= $";{itm.Descrip3}"
                        End If
                End Select
            Next
            LP.Add($"{CdTxnumAlpha}{sCodItem}{Left(sDescripItem, oCNF.MaxSt.iItem)}")
            Dim okDesItem As Boolean = PrinterPanamaClass.SendCmd(LP.Last)
            ' A rejected item records its code and line number in Proc, sends "115" and "153", and
            ' stops the loop, so the later items are never sent.
            If Not okDesItem Then

                Proc = cRespItem.ctr(itm.CodItem, itm.NroLinea)

                LP.Add($"115")
                Dim ok115 As Boolean = PrinterPanamaClass.SendCmd(LP.Last)
                LP.Add($"153")
                Dim ok153 As Boolean = PrinterPanamaClass.SendCmd(LP.Last)
                Exit For
            Else

                ' Proc is reset to success for each accepted item. Failures of the comment lines
                ' below change only okDesItem, never Proc.
                Proc = cRespItem.ctr()

                Dim cRefeTrans As String = ""

                ' Each enabled descriptor, discount and serial option adds a "95" comment line
                ' under the item, cut to iComentario. The order of these lines follows the order
                ' of the configuration list.
                For Each Imp As cImprimir In LImpDet
                    Select Case Imp.id
                        Case "2040"
                            If itm.Descrip4.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip4}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2060"
                            If itm.Descrip5.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip5}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2070"
                            If itm.Descrip6.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip6}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2080"
                            If itm.Descrip7.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip7}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2100"
                            If itm.Descrip8.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip8}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2110"
                            If itm.Descrip9.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip9}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2120"
                            If itm.Descrip10.Length > 0 Then
                                LP.Add($"95{Left($"Ref. {itm.Descrip10}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                            End If
                        Case "2130"
                            If itm.DescuentoPorc <> 0 Then
                                LP.Add($"95{Left($"Desc. {itm.DescuentoPorc}% c/u {itm.PriceO}", oCNF.MaxSt.iComentario)}")
                                okDesItem = PrinterPanamaClass.SendCmd(LP.Last)

                            End If
                        Case "2200"
                            If itm.Refere.Length > 0 Then
                                ' Options 2200 to 2260 collect their values joined by ";". For
                                ' example, Refere "R1" and NroLote "L2" become one line, "95S/N
                                ' R1;L2", sent after the loop.
                                cRefeTrans &= If(cRefeTrans.Length > 0, ";", "") & itm.Refere
                            End If
                        Case "2220"
                            If itm.NroLote.Length > 0 Then
                                cRefeTrans &= If(cRefeTrans.Length > 0, ";", "") & itm.NroLote
                            End If
                        Case "2240"
                            If itm.PuestoI.Length > 0 Then
                                cRefeTrans &= If(cRefeTrans.Length > 0, ";", "") & itm.PuestoI
                            End If
                        Case "2260"
                            If itm.MecaCod.Length > 0 Then
                                cRefeTrans &= If(cRefeTrans.Length > 0, ";", "") & $"{itm.MecaCod} {itm.MecaDescrip}"
                            End If
                        Case "2280"
                            If itm.DEsSeri = 1 Then
                                ' Serials are matched on both item code and line number, so the
                                ' same code on two lines keeps its serials apart. Each serial gets
                                ' its own line.
                                For Each si As cItemSerial In oTE.lItemsSerials.Where(Function(s) s.CodItem = itm.CodItem And s.NroLinea = itm.NroLinea).ToList
                                    LP.Add($"95S/N {Left(si.NroSerial, oCNF.MaxSt.iComentario)}")
                                    okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                                Next
                            End If
                    End Select
                Next
                If cRefeTrans.Length > 0 Then
                    LP.Add($"95S/N {Left(cRefeTrans, oCNF.MaxSt.iComentario)}")
                    okDesItem = PrinterPanamaClass.SendCmd(LP.Last)
                End If
            End If
        Next

        ' With an empty item list, Proc remains the instance created at the start.
        Return Proc

    End Function

    Private Shared Function PrintDocCierre(oTF As cCydeTra) As Boolean

        Dim oTE As cTransERP = oTF.oTransERP
        Dim oCNF As cConfig = oTF.oConfig

        ' Every payment flag starts True, so payment types that are not sent count as success.
        ' Only Pago1 (discount) and Pago8 (final total) decide the result.
        Dim Pago1 As Boolean = True
        Dim Pago2 As Boolean = True
        Dim Pago3 As Boolean = True
        Dim Pago4 As Boolean = True
        Dim Pago5 As Boolean = True
        Dim Pago6 As Boolean = True
        Dim Pago7 As Boolean = True
        Dim Pago8 As Boolean = True

        ' Fallback closing command. Each payment type that is sent replaces it, and the last one
        ' wins: cash plus card payment 2 leaves "12102".
        Dim cmdTotal As String = "110"

        Dim Pagos As Boolean
        Dim OK1 As Boolean

        ' "3" is sent before any closing lines. Its result is not checked.
        LP.Add("3")
        PrinterPanamaClass.SendCmd(LP.Last)

        Dim lCierre As String() = FiscalCatalog.getLImpCierre()
        Dim LimpImp As List(Of cImprimir) = oCNF.LImp.Where(Function(Imp) lCierre.Contains(Imp.id)).ToList

        ' Numbers the comment lines from 0 upward and advances only when a line is actually sent.
        ' Lines come out in the order of the configuration list, not the order of these cases.
        Dim ind As Integer = 0

        For Each Imp As cImprimir In LimpImp
            Select Case Imp.id
                Case "0880"
                    LP.Add($"36{ind}CLIENTE: {oTE.CodClie}")
                    Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                    ind += 1
                Case "2180"
                    If oTE.Notas1.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas1}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2160"
                    If oTE.Notas2.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas2}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2140"
                    If oTE.Notas3.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas3}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2180"
                    If oTE.Notas4.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas4}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2190"
                    If oTE.Notas5.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas5}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2900"
                    If oTE.Notas6.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas6}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2910"
                    If oTE.Notas7.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas7}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2920"
                    If oTE.Notas8.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas8}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2930"
                    If oTE.Notas9.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas9}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "2940"
                    If oTE.Notas10.Length > 0 Then
                        LP.Add($"7{ind}NOT: {oTE.Notas10}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "0450"
                    ' Only when Factor is above 1, prints the total divided by Factor next to
                    ' Factor. A total of 1000 with Factor 4 shows 250.
                    If oTE.Factor > 1 Then
                        LP.Add($"7{ind}TASA DIVISAS: {oTE.MtoTotal / oTE.Factor}   {oTE.Factor}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If

                Case "0920"
                    If oTE.OrdenC.Length > 0 Then
                        LP.Add($"7{ind}Orden {oTE.OrdenC}")
                        Pagos = PrinterPanamaClass.SendCmd(LP.Last)
                        ind += 1
                    End If
                Case "0180"
                    LP.Add($"7{ind}CAJ: {oTE.CodUsua} VEN: {oTE.CodVend}")
                    OK1 = PrinterPanamaClass.SendCmd(LP.Last)
                    ind += 1
                Case "0210"
                    LP.Add($"7{ind}CAJ: {oTE.CodUsua} VEN: {oTE.DescVend}")
                    OK1 = PrinterPanamaClass.SendCmd(LP.Last)
                    ind += 1
            End Select
        Next
        ' A positive discount is sent as a percentage of the sum of the item totals: 10 off 200
        ' gives 5. It is then formatted by stDO, stripped of the dot and padded to 4 digits.
        If Not oTE.Descuentos <= 0 Then
            Dim AmountT As Decimal = oTE.lItemsTrans.Sum(Function(It) It.TotalItem)
            Dim porct As Decimal = (oTE.Descuentos * 100) / AmountT
            Dim TDesct As String = "157" & porct.stDO.Replace(".", "").PadLeft(4, "0")
            LP.Add(TDesct)
            Pago1 = PrinterPanamaClass.SendCmd(LP.Last)
        End If
        If oTE.CancelE > 0 Then
            ' Amounts are divided by ConvertDecimal, stripped of the dot and padded to 12 digits.
            LP.Add($"101{(oTE.CancelE / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspMont, "0")}")
            Pago2 = PrinterPanamaClass.SendCmd(LP.Last)
        End If
        If oTE.CancelC > 0 Then
            cmdTotal = "112"
            LP.Add($"102{(oTE.CancelC / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspMont, "0")}")
            Pago6 = PrinterPanamaClass.SendCmd(LP.Last)
        End If
        If oTE.CancelA > 0 Then
            cmdTotal = "113"
            LP.Add($"111{(oTE.CancelA / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspMont, "0")}")
            Pago4 = PrinterPanamaClass.SendCmd(LP.Last)
        End If

        ' Cash-in amounts and withheld tax are added together and sent as one "112" amount.
        If (oTE.CancelI + oTE.RetenIVA) > 0 Then
            cmdTotal = "114"
            LP.Add($"112{((oTE.CancelI + oTE.RetenIVA) / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspMont, "0")}")
            Pago5 = PrinterPanamaClass.SendCmd(LP.Last)
        End If
        If oTE.Credito > 0 Then
            cmdTotal = "115"
            LP.Add($"122{(oTE.Credito / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspMont, "0")}")
            Pago7 = PrinterPanamaClass.SendCmd(LP.Last)
        End If
        ' Individual card payments are sent only when CancelT is positive. Each one carries its
        ' two-digit payment number.
        If oTE.CancelT > 0 Then
            For Each Pay As cPay In oTE.lPays
                cmdTotal = $"121{Pay.PagoNro.ToString.PadLeft(2, "0")}"
                LP.Add($"121{Pay.PagoNro.ToString.PadLeft(2, "0")}{(Pay.PagoMonto / ConvertDecimal).stDO.Replace(".", "").PadLeft(EspMont, "0")}")
                Pago3 = PrinterPanamaClass.SendCmd(LP.Last)
            Next
        End If
        ' The amount payable is read again after the payments. cmdTotal is sent only when a
        ' balance remains. Otherwise Pago8 stays True, unless the read failed.
        Dim pagoD As Decimal = getPagDoc()
        If Not mPagDocOk Then Pago8 = False
        If pagoD > 0 Then
            LP.Add(cmdTotal)
            Pago8 = PrinterPanamaClass.SendCmd(LP.Last)
        End If
        'Si no son Exitosos, Terminar

        If Not (Pago1 And Pago8) Then
            LP.Add("115")
            PrinterPanamaClass.SendCmd(LP.Last)
            LP.Add("153")
            PrinterPanamaClass.SendCmd(LP.Last)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Any TipoFac other than "FACTURA" reads the credit-note counter.
    ''' </summary>
    Private Shared Function getNumeroTrans(oTE As cTransERP) As String
        Return If(oTE.TipoFac = "FACTURA", GetUltFact, GetUltNC)
    End Function

End Class
