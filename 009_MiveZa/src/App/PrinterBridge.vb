' Drives a fiscal printer through one shared TfhkaNet control object: it prints an invoice from an
' ERP transaction and offers helpers for connection, status, reports and cancelling. PrintInvoice
' checks the printer state, then runs three stages in order. RIFGrabar sends the customer and
' document header, ProcesarDetalles sends one line per item plus optional extra lines, and
' ProcesarFinal sends closing texts, discount, payments and the close command. Each stage appends
' every command it sends, usually followed by a formatted status line, to the shared CmdFmt001
' list, which PrintInvoice clears first and returns when a stage fails. OpenPrinter must run
' before printing and before the getters, because it opens the port and caches the printer data
' they read. All fields are Shared, so calls must not overlap.
Imports MiveZa
Imports TfhkaNet.[IF]
Imports CydeTra
Imports TalteRex.Extensiones

Namespace Global.App
Friend Class PrinterBridge
    ''' <summary>
    ''' Truncation limits copied from the configuration at the start of PrintInvoice. RIFGrabar,
    ''' ProcesarDetalles and ProcesarFinal read them, so they only work after PrintInvoice has set
    ''' this field.
    ''' </summary>
    Private Shared MaxSt As cMaxString

    Private Shared ConexPrinterOK As Boolean
    ''' <summary>
    ''' Read once in OpenPrinter; only its model is used, copied into FiscalGlobals.PrinterModel for
    ''' PrintDiagnostics.
    ''' </summary>
    Private Shared SMfp As SVPrinterData
    ''' <summary>
    ''' Set to Nothing at the start of OpenPrinter and filled only when the port opens, so
    ''' GetRegisteredMachineNumber and GetRnc return their error values until an open succeeds.
    ''' </summary>
    Private Shared SMfpS1 As TfhkaNet.[IF].[DO].S1PrinterData

    ''' <summary>
    ''' Running log of the current invoice. Each command text is added before it is sent, and
    ''' usually a formatted line with its Boolean result follows. It is cleared at the start of
    ''' PrintInvoice and passed back in the failure response.
    ''' </summary>
    Private Shared CmdFmt001 As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Single control object used by every method; each command goes through its SendCmd, which
    ''' returns True or False.
    ''' </summary>
    Private Shared bFpCtrl As TfhkaNet.[IF].[DO].Tfhka = New TfhkaNet.[IF].[DO].Tfhka()

    ''' <summary>
    ''' Returns RFProv carrying the document number only when header, items and close all succeed.
    ''' Otherwise it returns a response built from the three flags, the item result and the command
    ''' log. If the printer state is not accepted, no invoice command is sent and a default response
    ''' is returned.
    ''' </summary>
    Public Shared Function PrintInvoice(oFiscal As cCydeTra) As cRespProv

        CmdFmt001.Clear()

        Dim oConfig As cConfig = oFiscal.oConfig
        Dim oVenta As cTransERP = oFiscal.oTransERP

        Dim sProblema As String = ""
        With oConfig
            ' Replaces the configuration's list with its active entries only. This changes the
            ' configuration object itself, and the later stages filter this reduced list again.
            .LImp = .LImp.Where(Function(c) c.act).ToList
        End With

        Dim RFProv As New cRespProv()

        Dim RIt As cRespItem = cRespItem.ctr("", 0)
        Dim GrabZ As Boolean = False
        ' Must be set before the stages below, which cut text to these limits.
        MaxSt = oConfig.MaxSt

        With oVenta
            Dim RFF As cEstadoImpresora = GetPrinterState()
            ' The state number from GetPrinterState is matched against the two accepted values.
            ' GetPrinterState writes the first of them when the printer's error code equals its
            ' reference value.
            Dim sSt As String = If(sProblema.Length > 0, EmbeddedStrings.ReadString(320425), RFF.EstadoNumero)

            Select Case sSt
                ' Any other state falls through to the default response at the end without sending
                ' invoice commands.
                Case EmbeddedStrings.ReadString(110621), EmbeddedStrings.ReadString(110502) 'Estados OK

                    RFProv = RIFGrabar(oVenta)

                    ' Each stage runs only if the previous one succeeded; when a stage is skipped,
                    ' RIt and GrabZ keep their initial values.
                    If RFProv.Apertura Then
                        RIt = ProcesarDetalles(oFiscal)
                    End If

                    If RIt.Procesado Then
                        'Cerrar FAC
                        GrabZ = ProcesarFinal(oFiscal)
                    End If

                    ' All three flags must hold for the short response that carries the invoice
                    ' number.
                    If RFProv.Apertura And RIt.Procesado And GrabZ Then
                        RFProv.Numero = .NumeroD
                        Return RFProv
                    Else
                        Return cRespProv.ctr(RFProv.Apertura, RIt.Procesado, GrabZ, RIt, CmdFmt001)
                    End If

            End Select

        End With

        ' No llego a imprimir 
        Return cRespProv.ctr()

    End Function


    ''' <summary>
    ''' Opens the fiscal document: it sends the name, the customer ID and the document number, then
    ''' a document-type command chosen from TipoFac and NumeroD. Only the type command's result
    ''' decides success, together with the reference command's result for the second invoice type;
    ''' the earlier results are only logged. On failure it sends two more commands and returns the
    ''' default response.
    ''' </summary>
    Private Shared Function RIFGrabar(oFac As cTransERP) As cRespProv

        Dim Status As Boolean
        Dim Status3 As Boolean

        ' Uses the longer of the client's extended description and the invoice description, and a
        ' tie keeps the invoice description. For example, 20 characters against 12 picks the
        ' client's text. It then replaces one embedded substring and cuts the result to
        ' iRazonSocial.
        Dim RIF As String = If(oFac.oClient.DescripExt.Length > oFac.Descrip.Length, oFac.oClient.DescripExt, oFac.Descrip).Replace(EmbeddedStrings.ReadString(8946), EmbeddedStrings.ReadString(311765))
        RIF = Left(RIF, MaxSt.iRazonSocial)

        ' When the printer reports an amount payable above zero, the same command that ends the
        ' failure path below is sent first; its result is not checked.
        If GetAmountPayable() > 0 Then
            Dim StatusPend = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(136766))
        End If

        CmdFmt001.Add(EmbeddedStrings.ReadString(315421))
        Dim Status1 = bFpCtrl.SendCmd(CmdFmt001.Last)

        CmdFmt001.Add(EmbeddedStrings.ReadString(325060) & RIF)
        Dim StatusRif = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), StatusRif))

        CmdFmt001.Add(EmbeddedStrings.ReadString(325067) & oFac.oClient.ID3)
        Dim Status2 = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status2))

        CmdFmt001.Add(EmbeddedStrings.ReadString(8964) & oFac.NumeroD)
        Status3 = bFpCtrl.SendCmd(CmdFmt001.Last)

        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status3))

        ' The default argument depends only on TipoFac, and the branches below may override it.
        ' The first matching branch wins, so a NumeroD containing both markers takes the first.
        Dim Cms As String = If(oFac.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(110502), EmbeddedStrings.ReadString(110508))

        If oFac.NumeroD.Contains(EmbeddedStrings.ReadString(325074)) And oFac.TipoFac = EmbeddedStrings.ReadString(30950) Then
            Cms = EmbeddedStrings.ReadString(110502)
        ElseIf oFac.NumeroD.Contains(EmbeddedStrings.ReadString(325081)) And oFac.TipoFac = EmbeddedStrings.ReadString(30950) Then
            Cms = EmbeddedStrings.ReadString(110776)
        ElseIf oFac.TipoFac = EmbeddedStrings.ReadString(30953) Then
            Cms = EmbeddedStrings.ReadString(110508)
        End If

        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(325088), Cms))
        Status = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status))

        ' Only for the second invoice type, the referenced document's number is also sent. The
        ' opening then counts as done only if both that command and the type command succeed.
        Select Case oFac.TipoFac
            Case EmbeddedStrings.ReadString(30953)
                CmdFmt001.Add(EmbeddedStrings.ReadString(325097) & oFac.oReferencia.NumeroD)
                Dim Status5 = bFpCtrl.SendCmd(CmdFmt001.Last)
                CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status5))
                Status = Status And Status5

        End Select

        If Status = True Then
            ' The success response carries FiscalGlobals.NoModel, which is set by
            ' GetRegisteredMachineNumber, so that method must run earlier for it to hold the
            ' machine number.
            Return cRespProv.ctr(String.Format(EmbeddedStrings.ReadString(311671), 0), FiscalGlobals.NoModel, "")
        End If

        CmdFmt001.Add(EmbeddedStrings.ReadString(325106))
        Dim Status4 = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status4))

        CmdFmt001.Add(EmbeddedStrings.ReadString(136766))
        Dim Status6 = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status6))

        Return cRespProv.ctr()

    End Function

    ''' <summary>
    ''' Sends one sale line per item in list order and stops at the first line the printer rejects.
    ''' The result is rebuilt after every accepted line, so it reflects the last item reached. A
    ''' rejection records that item's code and line number, and a fully accepted list leaves the
    ''' value built after the last line. With no items, the new default cRespItem is returned.
    ''' Results of the extra comment lines never change it.
    ''' </summary>
    Private Shared Function ProcesarDetalles(Trans As cCydeTra) As cRespItem

        Dim RI As New cRespItem()

        Dim LImpDetalle As String() = FiscalCatalog.getLImpDetalle()
        Dim GrabZ As Boolean
        ' Keeps the active configuration entries whose id is in the catalog's detail list, in LImp
        ' order.
        Dim LPrn = Trans.oConfig.LImp.Where(Function(c) LImpDetalle.Contains(c.id)).ToList
        Dim drase As cTransERP = Trans.oTransERP

        For Each oItem As cItemTrans In drase.lItemsTrans

            ' Pauses 250 ms before each item, so printing takes at least a quarter second per
            ' line.
            System.Threading.Thread.Sleep(250)


            Dim gCT As String = ""
            Dim sTmp As String = ""

            ' TipoIVA 1 to 3 select a tax prefix. Any other value, including 0, takes the default
            ' prefix, which also means no tax is added below.
            Select Case oItem.TipoIVA
                Case 1
                    gCT = EmbeddedStrings.ReadString(313530)
                Case 2
                    gCT = EmbeddedStrings.ReadString(208595)
                Case 3
                    gCT = EmbeddedStrings.ReadString(313543)
                Case Else
                    gCT = EmbeddedStrings.ReadString(141002)
            End Select

            Dim precio As Decimal = oItem.Precio
            ' Tax is added as a percentage of the unit price. For example, Precio 100 and MtoTax
            ' 16 add 16, so PrecioFin is 116; with the default prefix the addition is 0.
            Dim precioSImp As Decimal = If(gCT <> EmbeddedStrings.ReadString(141002), oItem.MtoTax * oItem.Precio / 100, 0)

            Dim PrecioFin As Decimal = precio + precioSImp

            ' The amount field is the formatted price with one embedded character removed,
            ' left-padded with zeros to 10 characters. A longer value is not cut, so the field
            ' grows. The quantity field below works the same way with width 8.
            Dim mtoTot = PrecioFin.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(10, "0"c)
            Dim Canti = oItem.Cantidad.ToString(EmbeddedStrings.ReadString(320934)).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(8, "0"c)

            ' Line layout is tax prefix, amount, quantity, then the optional item code and the
            ' description cut to iItem.
            sTmp = gCT & mtoTot & Canti

            Dim sArti As String = ""
            Dim sDesc As String = oItem.Descrip1

            ' The item code and the second and third descriptions are added only when their
            ' entries are active in the configuration. Each extra description is appended with its
            ' own format.
            For Each imp As cImprimir In LPrn

                Select Case imp.id

                    Case EmbeddedStrings.ReadString(210914)
                        sArti = String.Format(EmbeddedStrings.ReadString(324692), oItem.CodItem)
                    Case EmbeddedStrings.ReadString(210952)
                        If oItem.Descrip2.Length > 0 Then sDesc += String.Format(EmbeddedStrings.ReadString(324703), oItem.Descrip2)
                    Case EmbeddedStrings.ReadString(211020)
                        If oItem.Descrip3.Length > 0 Then sDesc += String.Format(EmbeddedStrings.ReadString(324703), oItem.Descrip3)
                End Select

            Next

            CmdFmt001.Add(sTmp & sArti & Left(sDesc, MaxSt.iItem))


            GrabZ = bFpCtrl.SendCmd(CmdFmt001.Last)

            ' On a rejection the item is recorded, two recovery commands are sent with their
            ' results ignored, and the loop ends, skipping the remaining items and their extra
            ' lines.
            If GrabZ = False Then

                RI = cRespItem.ctr(oItem.CodItem, oItem.NroLinea)
                Dim Status2 = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(324712))
                Dim Status3 = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(136766))
                Exit For

            End If

            ' Reset after every accepted line, so an earlier item never leaves a failure behind.
            RI = cRespItem.ctr()

            Dim msgExt As String = ""

            ' Swaps the detail id list for six extra-line ids used for the comment lines after
            ' each item; the filtered list is rebuilt on every iteration.
            LImpDetalle = New String() {EmbeddedStrings.ReadString(211552), EmbeddedStrings.ReadString(211650), EmbeddedStrings.ReadString(211702), EmbeddedStrings.ReadString(211826), EmbeddedStrings.ReadString(211602), EmbeddedStrings.ReadString(211924)}

            Dim LPrnExt = Trans.oConfig.LImp.Where(Function(c) LImpDetalle.Contains(c.id)).ToList
            ' Discount and serial numbers are sent at once as separate comment lines. Refere,
            ' NroLote, PuestoI and MecaCod text are joined into msgExt in configuration order,
            ' with an embedded separator, and sent as one comment line after this loop.
            For Each imp As cImprimir In LPrnExt

                Select Case imp.id

                    Case EmbeddedStrings.ReadString(211552)
                        ' A zero discount sends nothing. Otherwise the comment holds the
                        ' percentage and the original price, cut to iComentario.
                        If oItem.DescuentoPorc <> 0 Then
                            CmdFmt001.Add(EmbeddedStrings.ReadString(312349) & Left(String.Format(EmbeddedStrings.ReadString(312361), oItem.DescuentoPorc, oItem.PriceO), MaxSt.iComentario))
                            GrabZ = bFpCtrl.SendCmd(CmdFmt001.Last)
                        End If
                    Case EmbeddedStrings.ReadString(211650)
                        If oItem.Refere.Length > 0 Then
                            msgExt = If(msgExt.Length > 0, msgExt & EmbeddedStrings.ReadString(141002), "") & oItem.Refere
                        End If

                    Case EmbeddedStrings.ReadString(211702)
                        If oItem.NroLote.Length > 0 Then
                            msgExt = If(msgExt.Length > 0, msgExt & EmbeddedStrings.ReadString(141002), "") & oItem.NroLote
                        End If

                    Case EmbeddedStrings.ReadString(211826)
                        If oItem.PuestoI.Length > 0 Then
                            msgExt = If(msgExt.Length > 0, msgExt & EmbeddedStrings.ReadString(141002), "") & oItem.PuestoI
                        End If
                    Case EmbeddedStrings.ReadString(211602)
                        ' Serials are matched on both item code and line number, so the same
                        ' article on two lines prints only its own serials. DEsSeri must be
                        ' exactly 1.
                        If oItem.DEsSeri = 1 Then

                            For Each serie As cItemSerial In drase.lItemsSerials.Where(Function(c) c.CodItem = oItem.CodItem And c.NroLinea = oItem.NroLinea).ToList
                                CmdFmt001.Add(EmbeddedStrings.ReadString(312349) & Left(serie.NroSerial, MaxSt.iComentario))
                                GrabZ = bFpCtrl.SendCmd(CmdFmt001.Last)
                            Next


                        End If
                    Case EmbeddedStrings.ReadString(211924)
                        If oItem.MecaCod.Length > 0 Then
                            msgExt = If(msgExt.Length > 0, msgExt & EmbeddedStrings.ReadString(141002), "") & String.Format(EmbeddedStrings.ReadString(312459), oItem.MecaCod, oItem.MecaDescrip)
                        End If

                End Select
            Next

            ' The joined text is cut to iComentario, so later parts are lost when several together
            ' exceed it.
            If msgExt.Length > 0 Then
                CmdFmt001.Add(EmbeddedStrings.ReadString(312349) & Left(msgExt, MaxSt.iComentario))
                GrabZ = bFpCtrl.SendCmd(CmdFmt001.Last)
                CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), GrabZ))
            End If

        Next

        Return RI

    End Function

    ''' <summary>
    ''' Closes the document: it sends one opening command, then the configured closing texts, a
    ''' global discount, one payment command per payment type above zero, and a final payment text
    ''' while an amount is still payable. Last comes the close command. Only the discount and close
    ''' results decide success. On failure it sends the same two recovery commands as the item stage
    ''' and returns False.
    ''' </summary>
    Private Shared Function ProcesarFinal(Trans As cCydeTra) As Boolean

        Dim drase As cTransERP = Trans.oTransERP

        Dim Status As Boolean
        Dim Status2 As Boolean
        Dim Status3 As Boolean
        ' Width to which payment amounts are zero-padded.
        Dim CtrTitul As Integer = 12

        Dim LImpCierre As String() = FiscalCatalog.getLImpCierre()
        Dim LPrn = Trans.oConfig.LImp.Where(Function(c) LImpCierre.Contains(c.id)).ToList

        CmdFmt001.Add(EmbeddedStrings.ReadString(110508))
        Status = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status))

        Dim Status_Dscto As Boolean = True
        Dim Status_Cancel1 As Boolean = True 'Efectivo
        Dim Status_Cancel4 As Boolean = True 'Dep
        Dim Status_Cancel5 As Boolean = True 'P2E
        Dim Status_Cancel2 As Boolean = True 'CK
        Dim Status_Cancel3 As Boolean = True 'TCr
        Dim Status_Pagar As Boolean = True 'Pagar
        Dim Status_Cierre As Boolean = True

        Dim msjTextMontos As String = EmbeddedStrings.ReadString(312493)
        ' Index of the next comment line. Notes and user lines take 0, 1, 2 and so on in the order
        ' they are sent, so skipped empty notes leave no gaps.
        Dim gComen = 0

        ' Runs in configuration order, which therefore sets the order of the closing lines.
        For Each c As cImprimir In LPrn

            Select Case c.id

                Case EmbeddedStrings.ReadString(213220)
                    ' The freight command carries no amount. It is sent only when Fletes is above
                    ' zero, and its result is logged with its own format.
                    If drase.Fletes > 0 Then
                        CmdFmt001.Add(EmbeddedStrings.ReadString(325161))
                        Dim Status_F1 = bFpCtrl.SendCmd(CmdFmt001.Last)
                        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(325166), Status_F1))
                    End If
                Case EmbeddedStrings.ReadString(212628)
                    If drase.Notas1.Length > 0 Then
                        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(313025), gComen, drase.Notas1))
                        Dim Status_N1 = bFpCtrl.SendCmd(CmdFmt001.Last)
                        gComen += 1
                    End If
                Case EmbeddedStrings.ReadString(212666)
                    If drase.Notas2.Length > 0 Then
                        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(313025), gComen, drase.Notas2))
                        Dim Status_N2 = bFpCtrl.SendCmd(CmdFmt001.Last)
                        gComen += 1
                    End If
                Case EmbeddedStrings.ReadString(212704)
                    If drase.Notas3.Length > 0 Then
                        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(313025), gComen, drase.Notas3))
                        Dim Status_N3 = bFpCtrl.SendCmd(CmdFmt001.Last)
                        gComen += 1
                    End If
                Case EmbeddedStrings.ReadString(213548)
                    CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(325203), gComen, drase.CodUsua, drase.CodVend))
                    Dim Status_U = bFpCtrl.SendCmd(CmdFmt001.Last)
                    gComen += 1
                Case EmbeddedStrings.ReadString(213600)
                    CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(325203), gComen, drase.CodUsua, drase.DescVend))
                    bFpCtrl.SendCmd(CmdFmt001.Last)
                    gComen += 1
            End Select
        Next


        If drase.Descuentos > 0 Then
            ' Expresses the discount as a percentage of MontoItems, padded to 4 characters; for
            ' example, 50 on 500 gives 10. MontoItems must be non-zero here, because Decimal
            ' division by zero throws.
            Dim Perc1 = (drase.Descuentos * 100) / drase.MontoItems
            Dim sDesc = EmbeddedStrings.ReadString(324982) & Perc1.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(4, "0"c)

            CmdFmt001.Add(sDesc)
            Status_Dscto = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Dscto))

        End If

        ' Each payment type above zero sends its own prefix plus the amount padded to 12, and sets
        ' msjTextMontos. The types run in the fixed order shown, so the last one above zero
        ' decides msjTextMontos.
        If drase.CancelE > 0 Then 'Efectivo 
            msjTextMontos = EmbeddedStrings.ReadString(312493)
            CmdFmt001.Add(EmbeddedStrings.ReadString(111197) & drase.CancelE.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(CtrTitul, "0"c))
            Status_Cancel1 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cancel1))

        End If

        If drase.CancelC > 0 Then 'CHEQUE
            msjTextMontos = EmbeddedStrings.ReadString(312707)
            CmdFmt001.Add(EmbeddedStrings.ReadString(312714) & drase.CancelC.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(CtrTitul, "0"c))
            Status_Cancel2 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cancel2))
        End If

        If drase.CancelT > 0 Then 'TJC
            msjTextMontos = EmbeddedStrings.ReadString(312736)
            CmdFmt001.Add(EmbeddedStrings.ReadString(312743) & drase.CancelT.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(CtrTitul, "0"c))
            Status_Cancel3 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cancel3))
        End If

        If drase.Credito > 0 Then 'CREDITO DISPONIBLE
            msjTextMontos = EmbeddedStrings.ReadString(325258)
            CmdFmt001.Add(EmbeddedStrings.ReadString(325265) & drase.Credito.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(CtrTitul, "0"c))
            ' Shares Status_Cancel3 with the card payment, so this result overwrites that one.
            Status_Cancel3 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cancel3))
        End If

        If drase.CancelA > 0 Then 'DEPOSIT.
            msjTextMontos = EmbeddedStrings.ReadString(325272)
            CmdFmt001.Add(EmbeddedStrings.ReadString(325279) & drase.CancelA.stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(CtrTitul, "0"c))
            Status_Cancel4 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cancel4))
        End If

        ' CancelI and RetenIVA are summed into one payment; for example, 30 plus 20 sends 50.
        If drase.CancelI + drase.RetenIVA > 0 Then 'CARGO PUNTOS
            msjTextMontos = EmbeddedStrings.ReadString(325286)
            CmdFmt001.Add(EmbeddedStrings.ReadString(325293) & (drase.CancelI + drase.RetenIVA).stDO.Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(CtrTitul, "0"c))
            Status_Cancel5 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cancel5))
        End If

        ' Asks the printer what is still owed after the payments. If anything remains,
        ' msjTextMontos is sent as a command on its own; it keeps its initial text when no payment
        ' type was above zero.
        Dim montoTotal As Decimal = GetAmountPayable()
        If montoTotal > 0 Then
            CmdFmt001.Add(msjTextMontos)
            Status_Pagar = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Pagar))
        End If

        CmdFmt001.Add(EmbeddedStrings.ReadString(312887))
        Status_Cierre = bFpCtrl.SendCmd(CmdFmt001.Last)
        CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status_Cierre))

        ' Payment and freight results are logged but do not affect the outcome.
        If Status_Dscto And Status_Cierre Then
            Return True
        Else
            Rem Reeste la impresora
            CmdFmt001.Add(EmbeddedStrings.ReadString(324712))
            Status2 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status2))

            CmdFmt001.Add(EmbeddedStrings.ReadString(136766))
            Status3 = bFpCtrl.SendCmd(CmdFmt001.Last)
            CmdFmt001.Add(String.Format(EmbeddedStrings.ReadString(311728), Status3))

            Return False
        End If

    End Function

    ''' <summary>
    ''' Opens the port named in the configuration and, on success, caches the printer data. It
    ''' returns an empty string whether or not the port opened; only an exception returns the error
    ''' text, after its message and stack are logged.
    ''' </summary>
    Public Shared Function OpenPrinter(oConfig As cConfig) As String

        Try
            SMfpS1 = Nothing

            ConexPrinterOK = bFpCtrl.OpenFpCtrl(oConfig.Puerto)
            If ConexPrinterOK Then

                SMfpS1 = bFpCtrl.GetS1PrinterData()
                SMfp = bFpCtrl.GetSVPrinterData()
                FiscalGlobals.PrinterModel = SMfp.Model.ToString

            End If

            Return ""

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(325300), ex.Message, ex.StackTrace))
            Return EmbeddedStrings.ReadString(313678)
        End Try


    End Function

    ''' <summary>
    ''' Always returns the same embedded label; a failure while closing is only logged.
    ''' </summary>
    Public Shared Function ClosePrinter() As String

        Dim Lab As String = EmbeddedStrings.ReadString(9994)

        Try

            bFpCtrl.CloseFpCtrl()

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(313683), ex.Message, ex.StackTrace))
        End Try

        Return Lab

    End Function

    ''' <summary>
    ''' Needs a successful OpenPrinter. It also stores the prefixed number in FiscalGlobals.NoModel,
    ''' which RIFGrabar puts into its success response.
    ''' </summary>
    Public Shared Function GetRegisteredMachineNumber() As String
        If Not IsNothing(SMfpS1) Then
            FiscalGlobals.NoModel = EmbeddedStrings.ReadString(325343) & SMfpS1.RegisteredMachineNumber
            Return FiscalGlobals.NoModel
        Else
            Rem retornar error de impresora
            Return EmbeddedStrings.ReadString(313678)
        End If
    End Function

    ''' <summary>
    ''' Returns an empty string when no printer data was cached.
    ''' </summary>
    Public Shared Function GetRnc() As String

        If Not IsNothing(SMfpS1) Then
            Return SMfpS1.RNC
        Else
            Rem retornar error de impresora
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Turns the printer's error code into the state PrintInvoice checks. A code equal to the
    ''' embedded reference value gets the first accepted state number. Any other code becomes the
    ''' state number itself, with a description built from the code and its text, so PrintInvoice
    ''' goes on only if it matches an accepted value.
    ''' </summary>
    Public Shared Function GetPrinterState() As cEstadoImpresora

        Dim SSt As PrinterStatus = bFpCtrl.GetPrinterStatus()
        Dim oEstadoR As New cEstadoImpresora

        If SSt.PrinterErrorCode = CDbl(EmbeddedStrings.ReadString(110776)) Then
            With oEstadoR
                .EstadoNumero = EmbeddedStrings.ReadString(110621)
                .EstadoDescripcion = EmbeddedStrings.ReadString(313822)
                .RespuestaNumero = EmbeddedStrings.ReadString(110621)
            End With

        Else
            With oEstadoR
                .EstadoNumero = SSt.PrinterErrorCode
                .EstadoDescripcion = String.Format(EmbeddedStrings.ReadString(314064), EmbeddedStrings.ReadString(4886), SSt.PrinterErrorCode, SSt.PrinterErrorDescription)
                .RespuestaNumero = EmbeddedStrings.ReadString(314189)
            End With
        End If

        ' Pauses 200 ms after every status query, including the one at the start of PrintInvoice.
        System.Threading.Thread.Sleep(200)
        Return oEstadoR

    End Function

    Public Shared Sub PrintXReport()

        bFpCtrl.PrintXReport()

    End Sub

    Public Shared Sub PrintZReport()

        bFpCtrl.PrintZReport()
    End Sub


    Public Shared Sub SendCancelCommand()

        Dim bStatus = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(110594))

    End Sub
    ''' <summary>
    ''' Amount still payable on the open document, read fresh from the printer each call; 0 when no
    ''' data comes back.
    ''' </summary>
    Public Shared Function GetAmountPayable() As Decimal

        Dim rs As TfhkaNet.[IF].[DO].S2PrinterData = bFpCtrl.GetS2PrinterData()

        If Not IsNothing(rs) Then
            Return rs.AmountPayable
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Sends the same single command as SendCancelCommand; its result is not returned.
    ''' </summary>
    Public Shared Sub CancelPayment(oIntP As cIntrPagoImpFiscal)

        Dim bStatus = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(110594))
    End Sub

    ''' <summary>
    ''' Sends four commands, the second formatted with the model cached by OpenPrinter. Each result
    ''' overwrites the last, and none is returned.
    ''' </summary>
    Public Shared Sub PrintDiagnostics()

        Dim Stus As Boolean = False

        Stus = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(314867))
        Stus = bFpCtrl.SendCmd(String.Format(EmbeddedStrings.ReadString(314936), FiscalGlobals.PrinterModel))
        Stus = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(314967))
        Stus = bFpCtrl.SendCmd(EmbeddedStrings.ReadString(315004))

    End Sub

End Class
End Namespace
