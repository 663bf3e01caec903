' Drives a fiscal printer through the single shared TfhkaNet Tfhka connection held in TfhkaIF.
' OpenP opens the port and resolves FiscalGlobals.PrinterModel, and most later steps branch on
' that model. PrintDocFiscal prints one document in a fixed order: validaTopes checks amount
' limits, getEstadoImpresora checks the printer status, preparaEstruturaDoc sends the header,
' getItemsfact sends the item lines, and preparaImprimir sends the subtotal, adjustments, payments
' and closing total. Each step reads and writes the Shared fields, such as digit widths, the
' decimal divisor, the line format flag and the command log mLTrans, so one print owns that state
' until it returns. The remaining members read counters and reports, reprint documents and
' configure payment names and flags.
Imports CydeTra
Imports TalteRex.Extensiones.Extensiones
Imports TfhkaNet.IF.VE
Imports App

''' <summary>
''' Every member is Shared, so callers use the class without an instance and all of them talk to the
''' one TfhkaIF connection.
''' </summary>
Public Class FiscalPrinterService2
    ''' <summary>
    ''' Chooses between the two item and discount command layouts in getLineaItem and
    ''' preparaImprimir. When True, amounts keep a decimal mark that is swapped for another string
    ''' and are assembled with a format string. When False, the mark is removed and fields are
    ''' zero-padded to the digit widths below. preparaEstruturaDoc sets it True for its listed
    ''' models and False for one model; models in neither list keep whatever value the previous
    ''' print left, which starts as False.
    ''' </summary>
    Private Shared mPinOPEN As Boolean
    Private Shared mCMDimpIVA As CydeTra.cMaxString
    ''' <summary>
    ''' Holds the result of OpenFpCtrl from the last OpenP call; it is only read there, to decide
    ''' whether printer data is fetched.
    ''' </summary>
    Private Shared mComOpen As Boolean
    Private Shared mlc1Data As TfhkaNet.IF.VE.ReportData
    ''' <summary>
    ''' Status data read at open time. GetSerial and getId read from it. OpenP sets it to Nothing
    ''' before opening, so it stays Nothing when the port does not open.
    ''' </summary>
    Private Shared mIfData As TfhkaNet.IF.VE.S1PrinterData
    ''' <summary>
    ''' Holds the model data read at open time; its Model value seeds FiscalGlobals.PrinterModel.
    ''' </summary>
    Private Shared mSVData As TfhkaNet.IF.SVPrinterData
    ''' <summary>
    ''' Besides commands, the list also takes result and log strings interleaved between them.
    ''' Senders pass mLTrans.Last, so a command must be added right before the send that uses it,
    ''' with no log line in between. PrintDocFiscal clears it at the start and hands it back as
    ''' WSObjeto. OpenP can also append to it, and those entries stay until the next print clears
    ''' the list.
    ''' </summary>
    Private Shared mLTrans As New List(Of String)  'los comandos a enviar 
    ''' <summary>
    ''' preparaEstruturaDoc resets it to 1 for every document and sets 100 only for one model when a
    ''' unit price is above 9999999.009. With 100, a price of 12000000 is sent as 120000 before
    ''' formatting. Only the fixed-width item layout and the footer amounts in preparaImprimir
    ''' divide by it. preparaImprimir sets it back to 1 when mUsarIGTF is True.
    ''' </summary>
    Private Shared mDivFac As Int32 = 1          'divisor de los decimales para enviar a la impresora(normalmente es 1 pero en alguna fiscales se debe dividir)
    ''' <summary>
    ''' These widths are the zero-padding lengths for the fixed-width layout. preparaEstruturaDoc
    ''' overwrites some of them per model group, and the values persist between prints. A model
    ''' outside those groups keeps what the last print set, or these starting values on the first
    ''' print.
    ''' </summary>
    Private Shared mPagoDig As Int32 = 10            'topes de digitos de precio
    Private Shared mCantDig As Int32 = 8             'topes de digitos de cantidad
    Private Shared mMtoTotDig As Int32 = 12          'topes de digitos de monto
    Private Shared mMtoPagDig As Int32 = 9          'topes de digitos de monto del descuento y fletes
    ''' <summary>
    ''' Milliseconds slept between printer steps. The initializer reads PrinterModel once, when the
    ''' class is first used. preparaEstruturaDoc later sets 250 for its first model group and 100
    ''' for one model inside that group.
    ''' </summary>
    Private Shared mTiempoDivisor As Int32 = If(FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210485), 250, 100)
    ''' <summary>
    ''' Set True only in the large-price branch of preparaEstruturaDoc. When it is True,
    ''' preparaImprimir sends an extra command after the payments and restores mDivFac to 1.
    ''' </summary>
    Private Shared mUsarIGTF As Boolean = False
    ''' <summary>
    ''' True when the active LImp list holds one specific entry id. It decides where freight goes:
    ''' as an extra exempt item in getItemsfact, or as a separate footer command in preparaImprimir.
    ''' </summary>
    Private Shared mExisteIGTF As Boolean = False
    ''' <summary>
    ''' Written by getPagDoc. It is True only when the printer's S2 data was read, which lets
    ''' preparaImprimir tell a failed read apart from a zero amount payable.
    ''' </summary>
    Private Shared mPagDocOk As Boolean = False
    ''' <summary>
    ''' The one connection object for every command and query. OpenP opens its port and CloseP
    ''' closes it.
    ''' </summary>
    Private Shared TfhkaIF As New TfhkaNet.IF.VE.Tfhka()

    ''' <summary>
    ''' Returns one formatted string per S3 system flag, built from the flag's position and value,
    ''' and then a firmware line. Callers such as putFlagConfiguracion, preparaImprimir and
    ''' getReporteX test for a flag by comparing against these whole strings, so the format string
    ''' and the index order must match what those callers expect. When S3 data is Nothing the list
    ''' is empty.
    ''' </summary>
    Public Shared Function getFlag() As List(Of String)
        Dim lrc As New List(Of String)
        Try
            Dim oS3 As TfhkaNet.IF.VE.S3PrinterData = TfhkaIF.GetS3PrinterData

            If Not IsNothing(oS3) Then
                ' For Each yields only values, so ii supplies the position. The third flag with
                ' value 1 is formatted from the pair (2, 1).
                Dim ii As Int32 = 0
                For Each i As Int32 In oS3.AllSystemFlags.ToList
                    lrc.Add(String.Format(EmbeddedStrings.ReadString(311038), ii, i))
                    ii += 1
                Next

                ' The firmware line is read only after S3 data exists. If the SR read returns
                ' Nothing, accessing its member throws, and the catch below returns an empty list,
                ' which discards the flag lines already built.
                Dim osr As TfhkaNet.IF.VE.SRPrinterData = TfhkaIF.GetSRPrinterData

                lrc.Add(EmbeddedStrings.ReadString(311063) & osr.Verfirmware_mf)
            End If
            Return lrc
        Catch ex As Exception
            ' Any failure is logged with its stack trace and turned into an empty list, so callers
            ' see "no flags" rather than an exception.
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(311074), ex.Message, ex.StackTrace))
            Return New List(Of String)
        End Try
    End Function
    ''' <summary>
    ''' coloca los flags a defecto para poder trabajar con esta impresora
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub putFlagDefecto()
        ' Sends four fixed commands in order. Each result overwrites Abrio, so the caller gets no
        ' success indication.
        Dim Abrio As Boolean = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311159))
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311172))
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311185))
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311198))
    End Sub

    ''' <summary>
    ''' coloca los flags que estan por defecto pero se necesitan para trabajar 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function putFlagConfiguracion() As Boolean
        ' Sends a model-dependent command and a common command, then a final command, and reports
        ' success by reading the flags back through getFlag. The results of the individual
        ' commands are only logged.
        SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(311211))
        Dim oCfg As cConfig = ConfigStore.LoadConfig()
        Dim rcC As Boolean
        Dim rc As Boolean
        Dim fFin As Boolean
        Dim Abrio As Boolean = False
        Dim mNewFlag As Boolean = True
        ' These are the two flag strings expected after configuration. For the two models in the
        ' first Case, the first expected string is replaced with a different one.
        Dim AllowedIds As String() = {EmbeddedStrings.ReadString(311284), EmbeddedStrings.ReadString(311293)}
        Select Case FiscalGlobals.PrinterModel
            Case EmbeddedStrings.ReadString(210522), EmbeddedStrings.ReadString(210485)
                rcC = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311159))
                rc = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311302))
                AllowedIds(0) = EmbeddedStrings.ReadString(228983)
                Abrio = True
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(311315), rcC))
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(311396), rc))
            Case Else
                rcC = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311477))
                rc = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311302))
                Abrio = True
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(311490), rcC))
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(311396), rc))
        End Select

        ' The final command is sent for every model, after either branch.
        fFin = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(311571))
        SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(311584), fFin))
        ' Both branches set Abrio to True, so the result depends on the read-back. It is True only
        ' when both expected strings appear among the flag lines. An empty list from a failed
        ' getFlag gives False.
        If Abrio Then
            Return getFlag.Where(Function(it) AllowedIds.Contains(it)).ToList.Count = 2
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' imprime el documento fiscal en la impresora
    ''' </summary>
    ''' <param name="oTF"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PrintDocFiscal(oTF As cCydeTra) As cRespProv
        ' Runs the whole print. It clears the log, limits LImp to active entries, checks limits,
        ' then checks the status. Header, items and footer each run only if the step before them
        ' succeeded. After a full success, merchant text is printed as non-fiscal lines and the
        ' last document numbers are read back. On a partial failure, the flags are stored on the
        ' transaction and the step results are returned. A limit breach returns its code, and a
        ' status outside the accepted ones returns the default response.
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        mLTrans.Clear()

        ' The filtered list replaces oCfg.LImp on the passed configuration object, so later steps,
        ' and later uses of that same object, see only active entries.
        oCfg.LImp = oCfg.LImp.Where(Function(it) it.act).ToList
        Dim oPV As New cRespProv 'respuesta del proveeedor
        Dim iRc As cRespItem = cRespItem.ctr("", 0)
        Dim resRE As Boolean = False

        'antes de imprimir se carga la informacion que puede almacenar x impresora
        Dim iret As Int32 = validaTopes(oTF)
        ' Computed from the already filtered list. getItemsfact recomputes the same value from
        ' that same list.
        mExisteIGTF = oCfg.LImp.Where(Function(it) it.id = EmbeddedStrings.ReadString(213352)).ToList.Count > 0
        If iret = 0 Then
            Dim oEst As cEstadoImpresora = getEstadoImpresora()
            ' Only the three status values listed continue to printing. Any other status leaves
            ' the Select and reaches the default response at the end.
            Select Case oEst.EstadoNumero
                Case EmbeddedStrings.ReadString(110621), EmbeddedStrings.ReadString(110502), EmbeddedStrings.ReadString(110505)
                    oPV = preparaEstruturaDoc(oTF)
                    If oPV.Apertura Then
                        iRc = getItemsfact(oTF)
                    End If
                    If iRc.Procesado Then
                        resRE = preparaImprimir(oTF)
                    End If

                    If (oPV.Apertura And iRc.Procesado And resRE) Then
                        If oTr.ImprimirMerchant?.Length > 0 Then
                            ' StringSplitOptions.None keeps empty segments, so consecutive
                            ' separators in the merchant text produce blank non-fiscal lines.
                            Dim lx As New List(Of String)(oTr.ImprimirMerchant.Split({EmbeddedStrings.ReadString(4886), EmbeddedStrings.ReadString(311665), EmbeddedStrings.ReadString(311668)}, StringSplitOptions.None))
                            NoFiscalIF(lx)
                        End If

                        Try
                            Dim oUlt As TfhkaNet.IF.VE.S1PrinterData = GetUlt()
                            If oUlt IsNot Nothing Then
                                ' Numero uses the invoice counter when TipoFac matches the invoice
                                ' type, and the credit note counter otherwise. NumeroZ is the
                                ' closure counter plus one, so a counter of 41 gives 42, the same
                                ' value getNroZ returns.
                                oPV.Numero = String.Format(EmbeddedStrings.ReadString(311671), If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), oUlt.LastInvoiceNumber, oUlt.LastCreditNoteNumber))
                                oPV.NumeroZ = String.Format(EmbeddedStrings.ReadString(311696), oUlt.DailyClosureCounter + 1)
                            Else
                                ' When the counters cannot be read, or the read throws, both
                                ' numbers fall back to the same placeholder string.
                                oPV.Numero = EmbeddedStrings.ReadString(311713)
                                oPV.NumeroZ = EmbeddedStrings.ReadString(311713)
                            End If
                        Catch ex As Exception
                            oPV.Numero = EmbeddedStrings.ReadString(311713)
                            oPV.NumeroZ = EmbeddedStrings.ReadString(311713)
                        End Try
                        ' The caller receives the full command and result log of this print.
                        oPV.WSObjeto = mLTrans
                        Return oPV
                    End If
                    ' Capturing the flag lines on the transaction lets a failed print be examined
                    ' afterwards.
                    oTr.lFlags = getFlag()
                    ' The response carries all three step results, the item response (which names
                    ' the failing item, if any) and the log.
                    Return cRespProv.ctr(oPV.Apertura, iRc.Procesado, resRE, iRc, mLTrans)
            End Select
        Else
            'se enviar el iret si es 1 porque el monto es mayor que el monto permitido
            Return cRespProv.ctr(iret)
        End If
        ' Reached only when the printer status was not one of the accepted values.
        Return cRespProv.ctr()
    End Function
    ''' <summary>
    ''' valida los topes en los diferentes niveles segun sea para el documento siendo esta factura o nota de credito
    ''' o por reporte x/Z
    ''' </summary>
    ''' <param name="oTF"></param>
    ''' <returns>0 si puede imprimir y sino retorna 1>excede los montos para el documento 2> el reporte z excede los montos definidos para en fiscal 3> un item excede el monto</returns>
    Private Shared Function validaTopes(oTF As cCydeTra) As Int32
        ' Returns 0 whenever Supervisar is off. Otherwise the checks run in order and the first
        ' breach wins: 1 for the document total, 2 for the accumulated Z total plus this document,
        ' 3 for any single item. With MaxDoc 1000, MaxZ 5000, an accumulated 4500 and a document
        ' of 600, the first check passes (600 is not above 1000), and 4500 + 600 = 5100 is above
        ' 5000, so the result is 2.
        Dim oTr As cTransERP = oTF.oTransERP
        Dim Config As cConfig = oTF.oConfig

        If Config.Supervisar Then
            ' getAcumIF returns 0 for any TipoFac other than its two known types, so for other
            ' documents the Z check reduces to the document total.
            Dim mAcum = getAcumIF(oTr.TipoFac)

            ' Pauses half a second after the X report read, before the caller sends further
            ' commands to the printer.
            Threading.Thread.Sleep(500)

            If (oTr.TGravable + oTr.TExento) > Config.topesIF.MaxDoc Then
                Return 1
            ElseIf (mAcum + oTr.TGravable + oTr.TExento) > Config.topesIF.MaxZ Then
                Return 2
            Else
                ' An item exceeds when Cantidad times Precio is above MaxItem. For example, 3 ×
                ' 400 = 1200 exceeds a MaxItem of 1000, and a single such item is enough to return
                ' 3.
                Dim mExcedeItem As Int32 = oTr.lItemsTrans.Where(Function(it) (it.Cantidad * it.Precio) > Config.topesIF.MaxItem).Count
                If mExcedeItem > 0 Then
                    Return 3
                End If
            End If
        End If
        Return 0
    End Function
    ''' <summary>
    ''' prepara la estructura para imprimir el documento
    ''' </summary>
    ''' <param name="oTF"></param>
    ''' <remarks></remarks>
    Private Shared Function preparaEstruturaDoc(oTF As cCydeTra) As cRespProv
        ' Sends the document header. It cancels any pending amount, sets the per-model widths and
        ' flags, then sends the client id, the name split over lines, the address lines, the
        ' document number and, for credit notes, the reference lines. One model also gets its
        ' closing notes here. If any required send failed, it sends a report command and the
        ' cancel command and returns the default response. Otherwise it returns a response
        ' numbered 0 with FiscalGlobals.NoModel.
        Dim resLinea As Boolean
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        Dim resRif As Boolean
        Dim resRazon As Boolean
        Dim resNroDoc As Boolean
        ' Starts True so that documents without reference lines do not fail the final check on it.
        Dim resRef As Boolean = True
        Dim resAnula As Boolean

        ' Abrio and resEnviocab start True; only the one model handled in the third Case sets them
        ' from command results.
        Dim Abrio As Boolean = True
        Dim resEnviocab As Boolean = True

        ' Whether this id appears among the active entries selects the address layout further
        ' down.
        Dim mExistsPrint = oCfg.LImp.Where(Function(it) it.id = EmbeddedStrings.ReadString(210838) And it.act).ToList.Count > 0

        Dim oCV As New cRespItem
        ' A positive amount payable on the printer triggers the same command that the failure
        ' paths send as their cancel, before the header starts.
        Dim np = getPagDoc()
        If np > 0 Then
            Dim Anulo As Boolean = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(136766))
        End If

        Dim nLinea As Int32
        Dim sRazon As String
        Dim sRazon1 As String
        Dim lRazon As IEnumerable(Of String)
        ' Resets the divisor for every document, so a previous large-price document does not carry
        ' its 100 over.
        mDivFac = 1

        ' The first Select sets the digit widths and delay for each model group. Values a group
        ' does not set keep their previous values.
        Select Case FiscalGlobals.PrinterModel
            Case EmbeddedStrings.ReadString(210332), EmbeddedStrings.ReadString(210347), EmbeddedStrings.ReadString(210372), EmbeddedStrings.ReadString(210395),
                 EmbeddedStrings.ReadString(210406), EmbeddedStrings.ReadString(210423), EmbeddedStrings.ReadString(210430), EmbeddedStrings.ReadString(210445)
                mCantDig = 17
                mMtoTotDig = 17
                mMtoPagDig = 17
                mTiempoDivisor = 250
            Case EmbeddedStrings.ReadString(210485), EmbeddedStrings.ReadString(210498), EmbeddedStrings.ReadString(210507), EmbeddedStrings.ReadString(210462)
                mPagoDig = 12
                mMtoTotDig = 17
                mMtoPagDig = 12
            Case EmbeddedStrings.ReadString(210522)
                mMtoTotDig = 12
                mMtoPagDig = 9
                Abrio = False
                ' For this model a command is sent first, its result is logged, and the
                ' fixed-width layout is forced by clearing mPinOPEN.
                mLTrans.Add(EmbeddedStrings.ReadString(311159))
                Abrio = TfhkaIF.SendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311728), Abrio))
                mPinOPEN = False
                ' Counts unit prices above 9999999.009. A price of 10000000 counts; 9999999.00
                ' does not. Any match sends another command and switches the divisor to 100.
                Dim nExcede As Int32 = oTr.lItemsTrans.Where(Function(it) it.Precio > 9999999.009D).Count
                If nExcede > 0 Then
                    resEnviocab = False
                    mLTrans.Add(EmbeddedStrings.ReadString(311739))
                    resEnviocab = TfhkaIF.SendCmd(mLTrans.Last)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311728), resEnviocab))
                    mDivFac = 100
                    mUsarIGTF = True
                End If
        End Select

        ' The second Select turns on the format-string layout for its models. A model listed in
        ' neither Select keeps the previous mPinOPEN value.
        Select Case FiscalGlobals.PrinterModel
            Case EmbeddedStrings.ReadString(210332), EmbeddedStrings.ReadString(210347), EmbeddedStrings.ReadString(210372), EmbeddedStrings.ReadString(210395),
                 EmbeddedStrings.ReadString(210406), EmbeddedStrings.ReadString(210423), EmbeddedStrings.ReadString(210462), EmbeddedStrings.ReadString(210485),
                 EmbeddedStrings.ReadString(210430), EmbeddedStrings.ReadString(210498), EmbeddedStrings.ReadString(210507), EmbeddedStrings.ReadString(210445)
                mPinOPEN = True
        End Select

        ' This model is in the first group, which set 250; here its delay is brought back to 100.
        If FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210395) Then
            mTiempoDivisor = 100
        End If

        nLinea = 1
        System.Threading.Thread.Sleep(mTiempoDivisor)
        ' Header commands go through TFHKAsendCmd, which retries while the printer status stays
        ' normal.
        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311752), oTr.oClient.ID3))
        resRif = TFHKAsendCmd(mLTrans.Last)
        mLTrans.Add(CStr(resRif))
        ' Uses the longer of the client's extended name and the document description, with one
        ' character replaced. A 30-character DescripExt beats a 20-character Descrip; on a tie,
        ' Descrip wins.
        sRazon = If(oTr.oClient.DescripExt.Length > oTr.Descrip.Length, oTr.oClient.DescripExt, oTr.Descrip).Replace(EmbeddedStrings.ReadString(8946), EmbeddedStrings.ReadString(311765))
        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311768), sRazon, sRazon.Length))
        System.Threading.Thread.Sleep(mTiempoDivisor)
        ' Math.Min keeps Substring from throwing when the name is shorter than iRazonSocial.
        sRazon1 = sRazon.Substring(0, Math.Min(sRazon.Length, oCfg.MaxSt.iRazonSocial))
        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311793), sRazon1))
        resRazon = TFHKAsendCmd(mLTrans.Last)
        mLTrans.Add(CStr(resRazon))
        ' Mid is 1-based, so the remainder starts just after the first iRazonSocial characters.
        ' When the name fits, Mid returns an empty string and SplitXChar gets nothing to split.
        lRazon = SplitXChar(Mid(sRazon, oCfg.MaxSt.iRazonSocial + 1), oCfg.MaxSt.iRazonSocial)
        For Each sLinea As String In lRazon
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311806), nLinea, sLinea))
            resLinea = TFHKAsendCmd(mLTrans.Last)
            nLinea += 1
        Next
        System.Threading.Thread.Sleep(mTiempoDivisor)

        ' Without the entry, one line carries the first 40 characters of the two address fields
        ' joined together. With it, address plus phone are split by SplitXChar at 38 characters,
        ' one numbered line per piece.
        If Not mExistsPrint Then
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311806), nLinea, Left(oTr.Direc1 & oTr.Direc2, 40)))
            resLinea = TFHKAsendCmd(mLTrans.Last)
            nLinea += 1
        Else
            Dim lDirec As IEnumerable(Of String) = SplitXChar(String.Format(EmbeddedStrings.ReadString(311831), oTr.Direc1, oTr.Direc2, oTr.Telef), 38)
            For Each sDirec As String In lDirec
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311806), nLinea, sDirec))
                resLinea = TFHKAsendCmd(mLTrans.Last)
                nLinea += 1
            Next
        End If

        ' The document number takes the next line number, so it always follows the name and
        ' address lines.
        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311860), nLinea, oTr.NumeroD))
        resNroDoc = TFHKAsendCmd(mLTrans.Last)
        mLTrans.Add(CStr(resNroDoc))
        nLinea += 1

        ' For the credit-note type, three reference commands are sent. Their results are combined
        ' with And, so any failure leaves resRef False.
        If oTr.TipoFac = EmbeddedStrings.ReadString(30953) Then
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311893), oTr.oReferencia.NumeroF))
            resRef = TFHKAsendCmd(mLTrans.Last)
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311906), stFecha(oTr.oReferencia.Fecha)))
            resRef = TFHKAsendCmd(mLTrans.Last) And resRef
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311919), oTr.oReferencia.NumeroP))
            resRef = TFHKAsendCmd(mLTrans.Last) And resRef
        End If

        If FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210552) Then
            Dim bNotas As Boolean = EnviarPagosIF(oTF, nLinea)
        End If

        ' Any failed header send, the model-specific command or the price command aborts the
        ' document here.
        If Not resRif Or Not resRazon Or Not resLinea Or Not resNroDoc Or Not resEnviocab Or Not Abrio Or Not resRef Then
            ' The report command embeds the individual results and is sent to the printer before
            ' the cancel command.
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311932), resRif, resRazon, resLinea, resNroDoc, Abrio, resEnviocab))
            resAnula = TfhkaIF.SendCmd(mLTrans.Last)
            mLTrans.Add(EmbeddedStrings.ReadString(136766))
            Dim Anulo As Boolean = TfhkaIF.SendCmd(mLTrans.Last)
            Return cRespProv.ctr()
        Else
            ' The document number starts as 0 formatted; PrintDocFiscal replaces it with the
            ' printer counter once printing completes.
            Return cRespProv.ctr(String.Format(EmbeddedStrings.ReadString(311671), 0), FiscalGlobals.NoModel, "")
        End If
    End Function

    ''' <summary>
    ''' coloca los comandos basico para imprimir en la comercial
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function getItemsfact(oTF As cCydeTra) As cRespItem
        ' Both flags are declared outside the item loop, so once an item sets one it stays True
        ' for the remaining items.
        Dim mExistsDes As Boolean
        Dim Exists_Des3 As Boolean
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        ' Logs whether freight will be sent as an item before any item is processed.
        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312130), mExisteIGTF, oTr.Fletes))
        Dim iR As New cRespItem
        ' Only active entries whose id is in the catalog's detail list control the item lines.
        Dim DetalleIds As String() = FiscalCatalog.getLImpDetalle()
        Dim Abrio As Boolean
        Dim lImpDet As List(Of cImprimir) = oCfg.LImp.Where(Function(it) DetalleIds.Contains(it.id)).ToList
        mExisteIGTF = oCfg.LImp.Where(Function(it) it.id = EmbeddedStrings.ReadString(213352)).ToList.Count > 0
        oCfg.CMDGen = False
        ' When the IGTF entry exists, freight becomes an exempt item with quantity 1 and price
        ' Fletes. It is appended to the transaction's own list, so it is also sent through the
        ' loop below.
        If mExisteIGTF And oTr.Fletes > 0 Then
            Dim itFlete As New cItemTrans With {.CodItem = EmbeddedStrings.ReadString(312197), .Descrip1 = EmbeddedStrings.ReadString(312208), .Cantidad = 1D, .Precio = oTr.Fletes, .EsExento = 1}
            oTr.lItemsTrans.Add(itFlete)
        End If

        For Each CurrentItem In oTr.lItemsTrans
            System.Threading.Thread.Sleep(mTiempoDivisor)

            Dim codUsu As String = ""
            Dim codPri As String = ""
            Dim ExistImp As Boolean
            Dim ocppri As String = ""
            Dim DescripExtra = CurrentItem.Descrip1

            ' This pass builds the code part and the extended description used only for the length
            ' check further down; getLineaItem builds its own copies for the command itself.
            For Each it As cImprimir In lImpDet
                Select Case it.id
                    Case EmbeddedStrings.ReadString(210914)
                        ExistImp = True
                        ocppri = EmbeddedStrings.ReadString(312237) & CurrentItem.CodItem & EmbeddedStrings.ReadString(312237)
                    Case EmbeddedStrings.ReadString(210952)
                        If CurrentItem.Descrip2.Length > 0 Then
                            mExistsDes = True
                            DescripExtra &= EmbeddedStrings.ReadString(141002) & CurrentItem.Descrip2
                        End If
                    Case EmbeddedStrings.ReadString(211020)
                        If CurrentItem.Descrip3.Length > 0 Then
                            Exists_Des3 = True
                            DescripExtra &= EmbeddedStrings.ReadString(141002) & CurrentItem.Descrip3
                        End If
                End Select
            Next

            codPri = getLineaItem(CurrentItem, oTF, lImpDet, mPinOPEN)

            mLTrans.Add(codPri)
            ' Item lines are sent once, without the retries of TFHKAsendCmd.
            Abrio = TfhkaIF.SendCmd(mLTrans.Last)
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311728), Abrio))
            ' On failure, iR records the failing item code and line. A report command and the
            ' cancel are sent, and Exit For stops the later items.
            If Not Abrio Then
                System.Threading.Thread.Sleep(mTiempoDivisor)
                iR = cRespItem.ctr(CurrentItem.CodItem, CurrentItem.NroLinea)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312240), Abrio))
                Dim rcF As Boolean = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(311728), rcF))
                mLTrans.Add(EmbeddedStrings.ReadString(136766))
                Dim Anulo As Boolean = TfhkaIF.SendCmd(mLTrans.Last)
                Exit For
            Else
                ' Each successful item resets iR, so after a full pass it holds the plain success
                ' response.
                iR = cRespItem.ctr()
                Dim MaxLargo As Int32
                Dim DescripExtras As String = ""
                ' This Select uses oCfg.sModel, not FiscalGlobals.PrinterModel, so the two values
                ' must agree for these branches to apply.
                Select Case oCfg.sModel
                    Case EmbeddedStrings.ReadString(210522)
                        'Se verifica que la longitud del codigo del producto y la descripcion quepa en la primera linea de impresion
                        Dim Largo As Int32 = ocppri.Length + DescripExtra.Length
                        MaxLargo = oCfg.MaxSt.iItem
                        ' Here the description overflow is printed as a comment. With iItem 40 and
                        ' a code part of 8 characters, the comment starts at character 33 of the
                        ' description.
                        If Largo > MaxLargo Then
                            ' Math.Max keeps the start at character 1 when the code part alone is
                            ' longer than iItem.
                            mLTrans.Add(EmbeddedStrings.ReadString(312349) & Mid(DescripExtra, Math.Max(MaxLargo - ocppri.Length, 0) + 1, oCfg.MaxSt.iComentario))
                            Abrio = TFHKAsendCmd(mLTrans.Last)
                        End If
                    Case EmbeddedStrings.ReadString(210573), EmbeddedStrings.ReadString(210537)
                        'el sistema pasa la descripcion extendida a la corta 
                        If mExistsDes Then
                            ' For these models, Descrip2 and Descrip3 go out as separate comment
                            ' lines cut to iComentario.
                            mLTrans.Add(EmbeddedStrings.ReadString(312349) & Left(CurrentItem.Descrip2, oCfg.MaxSt.iComentario))
                            Abrio = TFHKAsendCmd(mLTrans.Last)
                        End If
                        If Exists_Des3 Then
                            mLTrans.Add(EmbeddedStrings.ReadString(312349) & Left(CurrentItem.Descrip3, oCfg.MaxSt.iComentario))
                            Abrio = TFHKAsendCmd(mLTrans.Last)
                        End If
                End Select

                ' Short fields (reference, stock, lot, expiry, location, mechanic, unit) are
                ' joined into auxCod and sent as one comment after the loop. The other entries
                ' send their own comment line at once, in LImp order.
                Dim auxCod = ""
                'comentario en impresion nro serial o codigo del item 
                For Each it As cImprimir In lImpDet
                    Select Case it.id
                        Case EmbeddedStrings.ReadString(211088)
                            If CurrentItem.Descrip4.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip4), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211154)
                            If CurrentItem.Descrip5.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip5), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211220)
                            If CurrentItem.Descrip6.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip6), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211284)
                            If CurrentItem.Descrip7.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip7), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211352)
                            If CurrentItem.Descrip8.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip8), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211418)
                            If CurrentItem.Descrip9.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip9), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211484)
                            If CurrentItem.Descrip10.Length > 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(124949), CurrentItem.Descrip10), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211552)
                            ' Only items with a non-zero discount print their discount percentage
                            ' and original price.
                            If CurrentItem.DescuentoPorc <> 0 Then
                                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312352), Left(String.Format(EmbeddedStrings.ReadString(312361), CurrentItem.DescuentoPorc, CurrentItem.PriceO), oCfg.MaxSt.iComentario)))
                                Abrio = TFHKAsendCmd(mLTrans.Last)
                            End If
                        Case EmbeddedStrings.ReadString(211650)
                            If CurrentItem.Refere.Length > 0 Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(141002), "") & CurrentItem.Refere
                            End If
                        Case EmbeddedStrings.ReadString(211870)
                            ' Stock is added only for items with EsServ = 0.
                            If CurrentItem.EsServ = 0 Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(141002), "") & String.Format(EmbeddedStrings.ReadString(312414), CurrentItem.Existen)
                            End If
                        Case EmbeddedStrings.ReadString(211702)
                            If CurrentItem.NroLote.Length > 0 Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(141002), "") & CurrentItem.NroLote
                            End If
                        Case EmbeddedStrings.ReadString(211738)
                            ' Expiry dates on or before the fixed cutoff are skipped, and this
                            ' field uses its own separator rather than the shared one.
                            If CurrentItem.FechaV > #1/1/2022# Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(312431), "") & CurrentItem.FechaV.ToString(EmbeddedStrings.ReadString(312442))
                            End If
                        Case EmbeddedStrings.ReadString(211826)
                            If CurrentItem.PuestoI.Length > 0 Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(141002), "") & CurrentItem.PuestoI
                            End If
                        Case EmbeddedStrings.ReadString(211924)
                            If CurrentItem.MecaCod.Length > 0 Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(141002), "") & String.Format(EmbeddedStrings.ReadString(312459), CurrentItem.MecaCod, CurrentItem.MecaDescrip)
                            End If
                        Case EmbeddedStrings.ReadString(211968)
                            If CurrentItem.Unidad.Length > 0 Then
                                auxCod = If(auxCod.Length > 0, auxCod & EmbeddedStrings.ReadString(141002), "") & String.Format(EmbeddedStrings.ReadString(312476), CurrentItem.Unidad)
                            End If
                        Case EmbeddedStrings.ReadString(211602)
                            If CurrentItem.DEsSeri = 1 Then
                                ' Serials are matched on both item code and line number, so the
                                ' same product on two lines gets only its own serials, one comment
                                ' each.
                                For Each it2 In oTr.lItemsSerials.Where(Function(ite) ite.CodItem = CurrentItem.CodItem And ite.NroLinea = CurrentItem.NroLinea).ToList
                                    mLTrans.Add(EmbeddedStrings.ReadString(312349) & Left(it2.NroSerial, oCfg.MaxSt.iComentario))
                                    Abrio = TFHKAsendCmd(mLTrans.Last)
                                Next
                            End If
                    End Select
                Next
                ' For example, a lot and a location both present become one comment holding the
                ' lot, the separator and the location, cut to iComentario.
                If (auxCod.Length > 0) Then
                    mLTrans.Add(EmbeddedStrings.ReadString(312349) & Left(auxCod, oCfg.MaxSt.iComentario))
                    Abrio = TFHKAsendCmd(mLTrans.Last)
                End If
            End If
        Next

        Return iR
    End Function
    ''' <summary>
    ''' este es el pie del documento 
    ''' </summary>
    ''' <param name="oTF"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function preparaImprimir(oTF As cCydeTra) As Boolean
        ' Sends the document footer. The subtotal command comes first; if it fails, the document
        ' is cancelled. Otherwise it sends closing notes (for most models), discount, freight, the
        ' IGTF-taxable amount, each payment method with a positive amount, then the closing total
        ' if the printer still reports an amount payable. The result depends on an optional flag
        ' check or on the discount and payment results.
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        Dim CierreIds As String() = FiscalCatalog.getLImpCierre()
        Dim lImpCierre As List(Of cImprimir) = oCfg.LImp.Where(Function(it) CierreIds.Contains(it.id)).ToList

        Dim bRes As Boolean = False
        Dim IDes As Boolean = True
        Dim iE As Boolean = True
        Dim iTar As Boolean = True
        Dim iA As Boolean = True
        Dim bIva As Boolean = True
        Dim iC As Boolean = True
        Dim iCred As Boolean = True
        Dim iPagos As Boolean = True

        ' sTot is overwritten by each payment block that sends, in the order card, credit-type C,
        ' A, tax, credit. The last one wins: with both card and credit positive, the credit
        ' command closes the document.
        Dim sTot As String = EmbeddedStrings.ReadString(312493)
        mLTrans.Add(EmbeddedStrings.ReadString(110508))

        ' Sent once, without retries; a failure goes straight to the cancel path at the end.
        bRes = TfhkaIF.SendCmd(mLTrans.Last)
        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312500), bRes))
        System.Threading.Thread.Sleep(mTiempoDivisor)
        'pago parcial
        If bRes Then
            Dim Exists_formPagoASB As Int32 = 0
            If FiscalGlobals.PrinterModel <> EmbeddedStrings.ReadString(210552) Then
                Dim bNotas As Boolean = EnviarPagosIF(oTF, 0)
            End If
            If oTr.Descuentos > 0 Then
                ' The amount is divided by mDivFac, the decimal mark is removed and zeros are
                ' added on the left to mMtoPagDig. A value reading 1250 after removing the mark
                ' becomes 000001250 with a width of 9.
                Dim sDesc As String = String.Format(EmbeddedStrings.ReadString(312523), stDO(oTr.Descuentos / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoPagDig, "0"))
                ' The format-string layout uses the undivided amount with the mark swapped instead
                ' of removed.
                If mPinOPEN Then
                    sDesc = EmbeddedStrings.ReadString(312534) & oTr.Descuentos.ToString(EmbeddedStrings.ReadString(312543)).Replace(EmbeddedStrings.ReadString(5077), EmbeddedStrings.ReadString(90198))
                End If
                mLTrans.Add(sDesc)
                IDes = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312570), IDes))
            End If
            ' Freight is sent here only when it was not already sent as an item. Its result
            ' overwrites IDes, so the final check sees only the later of discount and freight.
            If Not mExisteIGTF And oTr.Fletes > 0 Then
                Dim sFlete As String = String.Format(EmbeddedStrings.ReadString(312589), stDO(oTr.Fletes / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoPagDig, "0"))
                mLTrans.Add(sFlete)
                IDes = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312600), IDes))
            End If
            'cancelaciones
            Dim mTotalCanc = oTr.Credito + oTr.CancelE + oTr.CancelT + oTr.CancelI + oTr.RetenIVA + oTr.CancelA + oTr.CancelC

            ' This amount is not divided by mDivFac and is padded to mMtoTotDig.
            If oTr.TGravableIGTF > 0 Then
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312623), stDO(oTr.TGravableIGTF).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0")))
                iTar = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312636), iTar))
                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If
            If oTr.CancelT > 0 Then
                ' IGTF payments are left out. The number is shown as two digits, with 0 or less
                ' becoming 01, so PagoNro 3 is sent as 03.
                For Each t In oTr.lPays.Where(Function(it) Not it.IGTF)
                    Dim sNro As String = If(t.PagoNro > 0, t.PagoNro, 1).ToString.PadLeft(2, "0")
                    Dim Mto As String = stDO(t.PagoMonto / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0")
                    sTot = String.Format(EmbeddedStrings.ReadString(312653), sNro)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312662), sNro, Mto))
                    iTar = TFHKAsendCmd(mLTrans.Last)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312677), iTar))
                Next

                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If
            ' Cash does not change sTot, so cash alone closes with the default total command.
            If oTr.CancelE > 0 Then
                mLTrans.Add(EmbeddedStrings.ReadString(111197) & stDO(oTr.CancelE / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0"))
                iE = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312692), iE))
                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If
            If oTr.CancelC > 0 Then
                sTot = EmbeddedStrings.ReadString(312707)
                mLTrans.Add(EmbeddedStrings.ReadString(312714) & stDO(oTr.CancelC / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0"))
                iC = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312721), iC))
                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If
            If oTr.CancelA > 0 Then
                sTot = EmbeddedStrings.ReadString(312736)
                mLTrans.Add(EmbeddedStrings.ReadString(312743) & stDO(oTr.CancelA / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0"))
                iA = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312750), iA))
                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If
            If oTr.CancelI + oTr.RetenIVA > 0 Then
                sTot = EmbeddedStrings.ReadString(312765)
                mLTrans.Add(EmbeddedStrings.ReadString(312772) & stDO((oTr.CancelI + oTr.RetenIVA) / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0"))
                bIva = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312779), bIva))
                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If
            If oTr.Credito > 0 Then
                sTot = EmbeddedStrings.ReadString(312798)
                mLTrans.Add(EmbeddedStrings.ReadString(312805) & stDO(oTr.Credito / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mMtoTotDig, "0"))
                iCred = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312812), iCred))
                System.Threading.Thread.Sleep(mTiempoDivisor)
            End If

            ' The printer's amount still payable decides whether a closing total is needed. A
            ' failed read forces iPagos False. A zero amount sends nothing and leaves iPagos True.
            Dim mtoPag = getPagDoc()  'Pagos totales del documento
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312831), mtoPag))
            If Not mPagDocOk Then iPagos = False
            If CDbl(mtoPag) > 0 Then
                mLTrans.Add(sTot)
                iPagos = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312868), iPagos))
            End If

            ' After a large-price document, a command is sent and the divisor goes back to 1.
            If mUsarIGTF Then
                mLTrans.Add(EmbeddedStrings.ReadString(311159))
                Dim rcDiv As Boolean = TfhkaIF.SendCmd(mLTrans.Last)
                mDivFac = 1
            End If

            ' When the flag line is present, a further command is sent and its result alone
            ' decides the outcome; IDes and iPagos are not checked in that branch.
            Dim mFlag = getFlag()
            Dim mEIGTF = mFlag.Where(Function(t) t = EmbeddedStrings.ReadString(418858)).Count > 0
            If mEIGTF Then
                mLTrans.Add(EmbeddedStrings.ReadString(312887))
                Dim mSf = TFHKAsendCmd(mLTrans.Last)
                mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312894), mSf))
                If mSf Then
                    Return True
                Else
                    mLTrans.Add(EmbeddedStrings.ReadString(136766))
                    Dim Anulo As Boolean = TfhkaIF.SendCmd(mLTrans.Last)
                    Return False
                End If
            Else
                If (IDes And iPagos) Then
                    Return True
                Else
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312925), IDes, iPagos))
                    mLTrans.Add(EmbeddedStrings.ReadString(136766))
                    Dim Anulo As Boolean = TfhkaIF.SendCmd(mLTrans.Last)
                    Return False
                End If
            End If
        Else
            ' The subtotal failed, so nothing else was sent; the result is logged and the document
            ' cancelled.
            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312500), bRes))
            mLTrans.Add(EmbeddedStrings.ReadString(136766))
            TfhkaIF.SendCmd(mLTrans.Last)
            Return False
        End If
    End Function
    ''' <summary>
    ''' envia las lineas de cierre del documento
    ''' </summary>
    ''' <param name="oTF">datos de la transaccion</param>
    ''' <param name="iLinea">la linea desde donde se comienza a enviar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function EnviarPagosIF(oTF As cCydeTra, iLinea As Int32) As Boolean
        ' Sends the active closing-note entries in LImp order as numbered lines starting at
        ' iLinea. A line number is used up only when a line is sent, so skipped empty notes leave
        ' no gaps. It returns True whatever the sends return.
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        Dim CierreNotesIds As String() = FiscalCatalog.getLImpCierre()
        Dim lCierre As List(Of cImprimir) = oCfg.LImp.Where(Function(it) CierreNotesIds.Contains(it.id)).ToList

        Dim itms As Boolean

        For Each it As cImprimir In lCierre
            Select Case it.id
                ' The client code line is sent whenever its entry is active, without checking for
                ' an empty value.
                Case EmbeddedStrings.ReadString(213678)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(312968), iLinea, oTr.CodClie))
                    TfhkaIF.SendCmd(mLTrans.Last)
                    iLinea += 1
                Case EmbeddedStrings.ReadString(212628)
                    If oTr.Notas1.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas1))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212666)
                    If oTr.Notas2.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas2))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212704)
                    If oTr.Notas3.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas3))
                        TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212742)
                    If oTr.Notas4.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas4))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212780)
                    If oTr.Notas5.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas5))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212818)
                    If oTr.Notas6.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas6))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212856)
                    If oTr.Notas7.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas7))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212894)
                    If oTr.Notas8.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas8))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212932)
                    If oTr.Notas9.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas9))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(212970)
                    If oTr.Notas10.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313025), iLinea, oTr.Notas10))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(213012)
                    If oTr.Descuentos > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313052), iLinea, oTr.DescuentosPorc))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(213076)
                    ' These two entries print the total divided and multiplied by
                    ' FiscalGlobals.MaxAmount. A total of 1000 with a MaxAmount of 40 prints 25
                    ' and 40000.
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313109), iLinea, oTr.MtoTotal / FiscalGlobals.MaxAmount))
                    itms = TfhkaIF.SendCmd(mLTrans.Last)
                    iLinea += 1
                Case EmbeddedStrings.ReadString(213150)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313188), iLinea, oTr.MtoTotal * FiscalGlobals.MaxAmount))
                    itms = TfhkaIF.SendCmd(mLTrans.Last)
                    iLinea += 1
                Case EmbeddedStrings.ReadString(111524)
                    ' Only a Factor above 1 prints the converted total. For example, 3600 with a
                    ' Factor of 36 prints 100 alongside 36.
                    If oTr.Factor > 1 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313231), iLinea, oTr.MtoTotal / oTr.Factor, oTr.Factor))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313282), itms))
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(111420)
                    If oTr.OrdenC.Length > 0 Then
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313321), iLinea, oTr.OrdenC))
                        itms = TfhkaIF.SendCmd(mLTrans.Last)
                        iLinea += 1
                    End If
                Case EmbeddedStrings.ReadString(213548)
                    ' Both entries use the same format with the user code; one passes the seller
                    ' code and the other the seller description.
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313356), iLinea, oTr.CodUsua, oTr.CodVend))
                    itms = TfhkaIF.SendCmd(mLTrans.Last)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313417), itms))
                    iLinea += 1
                Case EmbeddedStrings.ReadString(213600)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313356), iLinea, oTr.CodUsua, oTr.DescVend))
                    itms = TfhkaIF.SendCmd(mLTrans.Last)
                    mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313450), itms))
                    iLinea += 1
            End Select
        Next
        Return True
    End Function
    ''' <summary>
    ''' coloca en el array de comandos la linea de items con todas las comodidades que el usuarios requiera y este en la configuracion de la impresora
    ''' </summary>
    ''' <param name="itT">el item a procesar</param>
    ''' <param name="oTF">datos de la transaccion</param>
    ''' <param name="lImp">los impresos definidos</param>
    ''' <param name="mPinOPEN">si la impresora usa el formato de linea nuevo</param>
    ''' <returns>la linea completa</returns>
    Private Shared Function getLineaItem(itT As cItemTrans, oTF As cCydeTra, lImp As List(Of cImprimir), mPinOPEN As Boolean) As String
        ' Builds one item command. A prefix by document type and a tax code from TipoIVA 1 to 3
        ' (otherwise by EsExento) come first, then price and quantity in the layout chosen by
        ' mPinOPEN. The code part and the description cut to iItem follow. The parameter mPinOPEN
        ' shadows the Shared field of the same name, and callers pass that field.
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oCfg As cConfig = oTF.oConfig
        Dim res$ = ""
        Dim des$ = ""
        Dim ExistImp As Boolean
        Dim mExistsDes As Boolean
        Dim Exists_Des3 As Boolean
        If mPinOPEN Then
            des = EmbeddedStrings.ReadString(8970) & If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(313482), EmbeddedStrings.ReadString(313477))
            ' TipoIVA values 1, 2 and 3 map to three fixed codes. Any other value uses one code
            ' when EsExento is 2 and another code otherwise.
            Select Case itT.TipoIVA
                Case 1
                    des &= EmbeddedStrings.ReadString(110502)
                Case 2
                    des &= EmbeddedStrings.ReadString(110505)
                Case 3
                    des &= EmbeddedStrings.ReadString(110508)
                Case Else
                    If itT.EsExento = 2 Then
                        des &= EmbeddedStrings.ReadString(136769)
                    Else
                        des &= EmbeddedStrings.ReadString(110776)
                    End If
            End Select

            ' In this layout price and quantity keep a decimal mark, swapped for another string,
            ' and are not divided or padded.
            Dim mPrecio = stDO(itT.Precio).Replace(EmbeddedStrings.ReadString(5077), EmbeddedStrings.ReadString(90198))
            Dim mCantidad = itT.Cantidad.ToString(EmbeddedStrings.ReadString(313487)).Replace(EmbeddedStrings.ReadString(5077), EmbeddedStrings.ReadString(90198))
            res = String.Format(EmbeddedStrings.ReadString(313498), des, mPrecio, mCantidad)
        Else

            Select Case itT.TipoIVA
                Case 1
                    des = If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(313530), EmbeddedStrings.ReadString(313525))
                Case 2
                    des = If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(208595), EmbeddedStrings.ReadString(313533))
                Case 3
                    des = If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(313543), EmbeddedStrings.ReadString(313538))
                Case Else
                    If itT.EsExento = 2 Then
                        des = If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(313543), EmbeddedStrings.ReadString(313538))
                    Else
                        des = If(oTr.TipoFac = EmbeddedStrings.ReadString(30950), EmbeddedStrings.ReadString(141002), EmbeddedStrings.ReadString(313546))
                    End If
            End Select
            ' In the fixed-width layout the price is divided by mDivFac, loses its decimal mark
            ' and is padded to mPagoDig (10 by default); the quantity is padded to mCantDig (8 by
            ' default).
            Dim mPrecio = stDO(itT.Precio / mDivFac).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mPagoDig, "0")
            Dim mCantidad = itT.Cantidad.ToString(EmbeddedStrings.ReadString(313487)).Replace(EmbeddedStrings.ReadString(5077), "").PadLeft(mCantDig, "0")

            res = des & mPrecio & mCantidad
        End If

        Dim auxCod = ""
        Dim DescripExtra As String = itT.Descrip1
        For Each it In lImp
            Select Case it.id
                Case EmbeddedStrings.ReadString(210914)
                    ExistImp = True
                    auxCod = EmbeddedStrings.ReadString(312237) & itT.CodItem & EmbeddedStrings.ReadString(312237)
                Case EmbeddedStrings.ReadString(210952)
                    If itT.Descrip2.Length > 0 Then
                        mExistsDes = True
                        DescripExtra &= EmbeddedStrings.ReadString(141002) & itT.Descrip2
                    End If
                Case EmbeddedStrings.ReadString(211020)
                    If itT.Descrip3.Length > 0 Then
                        Exists_Des3 = True
                        DescripExtra &= EmbeddedStrings.ReadString(141002) & itT.Descrip3
                    End If
            End Select
        Next

        ' Only the description is cut to iItem. The price, quantity and code part come before it
        ' and are not counted.
        Return res & auxCod & Left(DescripExtra, oCfg.MaxSt.iItem)
    End Function
    ''' <summary>
    ''' envia un comando y reintenta y si llega a un error retornara un false
    ''' </summary>
    ''' <param name="cmd">el comando a enviar</param>
    ''' <returns></returns>
    Private Shared Function TFHKAsendCmd(cmd As String) As Boolean
        ' Tries up to 5 times. After a failed attempt it reads the status. If the status is the
        ' value getEstadoImpresora assigns in its first branch, it tries again; otherwise it logs
        ' the status and sets i to 99 to leave the loop. Each attempt is logged with the command
        ' and result. A command that keeps failing while the status stays in that first-branch
        ' value is sent 5 times and returns False.
        Dim rc As Boolean = False
        Dim i As Int16 = 0
        While rc = False And i < 5

            i += 1
            rc = TfhkaIF.SendCmd(cmd)

            If rc = False Then
                ' Se verifica el Status de la Impresora
                Dim oEst As cEstadoImpresora = getEstadoImpresora()
                Select Case oEst.EstadoNumero
                    Case EmbeddedStrings.ReadString(110621)
                    Case Else
                        mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313551), i, oEst.EstadoNumero, oEst.EstadoDescripcion))

                        i = 99
                End Select
            End If

            mLTrans.Add(String.Format(EmbeddedStrings.ReadString(313551), i, cmd, rc))

        End While

        Return rc
    End Function
    ''' <summary>
    ''' abre una impresora
    ''' </summary>
    ''' <param name="oConf"></param>
    ''' <returns></returns>
    Public Shared Function OpenP(oConf As cConfig) As String
        ' Opens the port from the configuration and reads status and model data. If the model
        ' string contains a marker, the model is refined from the first three characters of the
        ' registered machine number; unmatched prefixes keep the reported model. cError is set
        ' only by an exception. When OpenFpCtrl returns False, the method returns an empty cError
        ' and mIfData stays Nothing.
        Dim cError = ""
        Try
            mIfData = Nothing
            mComOpen = TfhkaIF.OpenFpCtrl(oConf.Puerto)
            If mComOpen Then
                mIfData = TfhkaIF.GetS1PrinterData
                mSVData = TfhkaIF.GetSVPrinterData

                FiscalGlobals.PrinterModel = mSVData.Model.ToString

                If FiscalGlobals.PrinterModel.Contains(EmbeddedStrings.ReadString(313578)) Then

                    ' Left takes the first three characters of the machine number, and each known
                    ' prefix maps to one model name used by the later Select blocks.
                    Select Case Left(mIfData.RegisteredMachineNumber, 3)
                        Case EmbeddedStrings.ReadString(313593)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210537)
                        Case EmbeddedStrings.ReadString(313600)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210522)
                            'envio a borrar el flag 0 que es el que coloca la linea de poner impuesto despues
                            mLTrans.Add(EmbeddedStrings.ReadString(311159))
                            Dim ab As Boolean = TfhkaIF.SendCmd(mLTrans.Last)
                        Case EmbeddedStrings.ReadString(313607)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210552)
                        Case EmbeddedStrings.ReadString(313614)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210573)
                        Case EmbeddedStrings.ReadString(313621)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210462)
                        Case EmbeddedStrings.ReadString(313628)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210372)
                        Case EmbeddedStrings.ReadString(313635)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210423)
                        Case EmbeddedStrings.ReadString(313642)
                            FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(210445)
                    End Select
                End If
            End If
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(313649), ex.Message, ex.StackTrace))
            cError = EmbeddedStrings.ReadString(313678)
        End Try
        Return cError
    End Function
    ''' <summary>
    ''' cierra la impresora
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function CloseP() As String
        ' Returns the same string on success and on failure; an exception only shows up in the
        ' log.
        Dim mError As String = EmbeddedStrings.ReadString(9994)

        Try
            TfhkaIF.CloseFpCtrl()
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(313683), ex.Message, ex.StackTrace))
            mError = EmbeddedStrings.ReadString(9994)
        End Try
        Return mError
    End Function
    ''' <summary>
    ''' obtiene el serial de la impresora
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetSerial() As String
        ' NoModel starts as a placeholder. Outside demo mode with printer data, it takes the
        ' machine number; in demo mode, a fixed value; otherwise the placeholder stays. The result
        ' is also kept in FiscalGlobals.NoModel, which preparaEstruturaDoc passes into its
        ' response.
        FiscalGlobals.NoModel = EmbeddedStrings.ReadString(313678)
        Try
            If Not ProgramSettings.ProgramInfo.demo Then
                If Not IsNothing(mIfData) Then
                    FiscalGlobals.NoModel = mIfData.RegisteredMachineNumber
                    Return FiscalGlobals.NoModel
                End If
            Else
                FiscalGlobals.NoModel = EmbeddedStrings.ReadString(313714)
            End If
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(313735), ex.Message, ex.StackTrace))
        End Try
        Return FiscalGlobals.NoModel
    End Function

    Public Shared Function getId() As String
        ' Returns the RIF from the data read at open time, a fixed value in demo mode, or an empty
        ' string when there is no data or the read throws.
        Dim cId = ""
        Try
            If Not ProgramSettings.ProgramInfo.demo Then
                If Not IsNothing(mIfData) Then
                    cId = mIfData.RIF
                End If
            Else
                cId = EmbeddedStrings.ReadString(313772)
            End If

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(313793), ex.Message, ex.StackTrace))
            cId = ""
        End Try
        Return cId
    End Function

    Public Shared Function getEstadoImpresora() As cEstadoImpresora
        ' Maps the printer's error code to the status record. A code equal to the numeric value of
        ' one fixed string gets the status used as the continue value by PrintDocFiscal and
        ' TFHKAsendCmd. Any other code becomes EstadoNumero as text, with a description built from
        ' the code and the printer's error description.
        Dim Ifst As TfhkaNet.IF.PrinterStatus = TfhkaIF.GetPrinterStatus

        Dim iRt As New cEstadoImpresora

        If Ifst.PrinterErrorCode = CDbl(EmbeddedStrings.ReadString(110776)) Then
            With iRt
                .EstadoNumero = EmbeddedStrings.ReadString(110621)
                .EstadoDescripcion = EmbeddedStrings.ReadString(313822)
                .RespuestaNumero = EmbeddedStrings.ReadString(110621)
            End With
        Else
            With iRt
                .EstadoNumero = CStr(Ifst.PrinterErrorCode)
                .EstadoDescripcion = String.Format(EmbeddedStrings.ReadString(314064), EmbeddedStrings.ReadString(4886), Ifst.PrinterErrorCode, Ifst.PrinterErrorDescription)
                .RespuestaNumero = EmbeddedStrings.ReadString(314189)
            End With
        End If
        If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(314204))

        Return iRt
    End Function


    ''' <summary>
    ''' Waits 250 ms, then reads the S1 data. A failure is logged and yields Nothing, which
    ''' PrintDocFiscal turns into placeholder numbers.
    ''' </summary>
    Public Shared Function GetUlt() As TfhkaNet.IF.VE.S1PrinterData
        Try
            Threading.Thread.Sleep(250)
            GetUlt = TfhkaIF.GetS1PrinterData

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(314257), ex.Message, ex.StackTrace))
            GetUlt = Nothing
        End Try
    End Function

    Public Shared Function GetUltFact() As String
        ' The String is initialised from the number 0, so a failed read returns "0" unpadded. A
        ' good read returns the last invoice number padded to 8 digits, so 123 becomes 00000123.
        Dim lastinvoicenumber As String = 0

        Dim oIfData As TfhkaNet.IF.VE.S1PrinterData = Nothing
        Try
            Threading.Thread.Sleep(250)
            oIfData = TfhkaIF.GetS1PrinterData
            Threading.Thread.Sleep(250)

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(314257), ex.Message, ex.StackTrace))
        End Try

        If Not IsNothing(oIfData) Then
            lastinvoicenumber = oIfData.LastInvoiceNumber.ToString.PadLeft(8, "0")
        Else
            lastinvoicenumber = 0
        End If
        Return lastinvoicenumber
    End Function

    Public Shared Function GetUltNC() As String
        ' Same as GetUltFact but for the last credit note number, with the same 8-digit padding
        ' and the same "0" on failure.
        Dim lastcreditnote As String = 0
        Dim oIfData As TfhkaNet.IF.VE.S1PrinterData = Nothing
        Try
            Threading.Thread.Sleep(250)
            oIfData = TfhkaIF.GetS1PrinterData
            Threading.Thread.Sleep(250)
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(314257), ex.Message, ex.StackTrace))
        End Try
        If Not IsNothing(oIfData) Then
            lastcreditnote = oIfData.LastCreditNoteNumber.ToString.PadLeft(8, "0")
        Else
            lastcreditnote = 0
        End If
        Return lastcreditnote
    End Function
    Public Shared Sub putCopy(oVn As cTransaccion)
        ' Sends the reprint command with the same number as start and end, so exactly one document
        ' is reprinted. The invoice type selects one prefix, and every other type the other. The
        ' outcome is only logged.
        Dim [iN] As Int32 = oVn.Numero
        Dim cmd As String = EmbeddedStrings.ReadString(314342)
        Dim nFac As String

        Select Case oVn.Tipo
            Case EmbeddedStrings.ReadString(30950)
                nFac = EmbeddedStrings.ReadString(8964)
            Case Else
                nFac = EmbeddedStrings.ReadString(30956)
        End Select

        Dim sComm As String = String.Format(cmd, nFac, [iN], [iN])
        Dim Abrio As Boolean = TfhkaIF.SendCmd(sComm)
        SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(314395), [iN], If(Abrio, EmbeddedStrings.ReadString(314461), EmbeddedStrings.ReadString(314456))))

    End Sub
    ''' <summary>
    ''' retorna el numero de Z segun el reporte 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getNroZ() As Int32
        ' Returns the closure counter plus one, so a counter of 41 gives 42. It returns 0 when the
        ' data cannot be read.
        Dim oIfData As TfhkaNet.IF.VE.S1PrinterData = Nothing
        Try
            Threading.Thread.Sleep(250)
            oIfData = TfhkaIF.GetS1PrinterData
            Threading.Thread.Sleep(250)
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(314466), ex.Message, ex.StackTrace))
        End Try
        If Not IsNothing(oIfData) Then
            Return oIfData.DailyClosureCounter + 1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' obtiene el acumulado de la impresora segun el tipo de documento factura o notas de credito
    ''' </summary>
    ''' <param name="sTipo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getAcumIF(Optional sTipo As String = "A") As Decimal
        ' Sums the X report totals: sales bases plus exempt sales for the invoice type,
        ' devolutions for the credit-note type. Any other type, the default "A" included, and a
        ' missing report return Nothing, which is 0 for Decimal. Exceptions from GetXReport are
        ' not caught here.
        Dim mAcum As TfhkaNet.IF.VE.ReportData
        mAcum = TfhkaIF.GetXReport
        If Not IsNothing(mAcum) Then
            Select Case sTipo
                Case EmbeddedStrings.ReadString(30950)
                    Return CDec(mAcum.GeneralRate1Sale + mAcum.ReducedRate2Sale + mAcum.AdditionalRate3Sale + mAcum.FreeSalesTax)
                Case EmbeddedStrings.ReadString(30953)
                    Return CDec(mAcum.GeneralRateDevolution + mAcum.ReducedRateDevolution + mAcum.AdditionalRateDevolution + mAcum.FreeTaxDevolution)
            End Select
        End If
        Return Nothing
    End Function
    Public Shared Function getPagDoc() As Decimal
        ' The flag is cleared first, so a True from an earlier call cannot outlive a failed read.
        mPagDocOk = False
        Try
            Dim Otfp_doc As TfhkaNet.IF.VE.S2PrinterData = TfhkaIF.GetS2PrinterData
            If Not IsNothing(Otfp_doc) Then
                If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.Objetos2jsonFiles(EmbeddedStrings.ReadString(314561), Otfp_doc)
                ' A missing object or an exception also returns 0. mPagDocOk tells a failed read
                ' from nothing owed.
                mPagDocOk = True
                Return CDec(Otfp_doc.AmountPayable)
            Else
                SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(314610))
                Return Nothing
            End If

        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(314677))
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' imprime el reporte de X 
    ''' </summary>
    Public Shared Sub RptXIF()

        Try
            ' Any exception from the X report print is swallowed, so callers get no error.
            TfhkaIF.PrintXReport()
        Catch ex As Exception

        End Try

    End Sub

    Public Shared Function getReporteX() As cReporteX
        Dim mAcumulado As TfhkaNet.IF.VE.ReportData
        Dim iRX As cReporteX
        Try
            ' The session-close command is sent only when the flag line is present in the
            ' printer's flags.
            Dim lF = getFlag()

            Dim cEnvFlg As Int32 = lF.Where(Function(x) x = EmbeddedStrings.ReadString(418858)).Count
            'antes de imprimir el reporte x enviar el cierre de sesion para que imprima todo 
            If cEnvFlg > 0 Then
                'envia el cierre de sesion
                Dim rc As Boolean = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(314764))
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(314777), rc))

            End If
            ' A Nothing report makes the field reads below throw; the catch then returns an empty
            ' cReporteX.
            mAcumulado = TfhkaIF.GetXReport
            iRX = New cReporteX

            With iRX
                .ExentoVentas = mAcumulado.FreeSalesTax
                .ExentoNC = mAcumulado.FreeTaxDevolution

                .Gravable1Ventas = mAcumulado.GeneralRate1Sale
                .Impuesto1Ventas = mAcumulado.GeneralRate1Tax
                .Gravable1NC = mAcumulado.GeneralRateDevolution
                .Impuesto1NC = mAcumulado.GeneralRateTaxDevolution

                .Gravable2Ventas = mAcumulado.ReducedRate2Sale
                .Impuesto2Ventas = mAcumulado.ReducedRate2Tax

                .Gravable2NC = mAcumulado.ReducedRateDevolution
                .Impuesto2NC = mAcumulado.ReducedRateTaxDevolution

                .Gravable3Ventas = mAcumulado.AdditionalRate3Sale
                .Impuesto3Ventas = mAcumulado.AdditionalRate3Tax

                .Gravable3NC = mAcumulado.AdditionalRateDevolution
                .Impuesto3NC = mAcumulado.AdditionalRateTaxDevolution

                .IGTFVentas = mAcumulado.IgtfRateTaxSales
                .IGTFNC = mAcumulado.IgtfRateTaxDevolution

                ' The printer report gives no document counts, so the counters are set to zero.
                .NroVentas = 0
                .NroNCAnuladas = 0
                .NroNC = 0
                .NroNCAnuladas = 0
            End With
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(314824) & ex.Message)
            iRX = New cReporteX
        End Try
        Return iRX

    End Function
    ''' <summary>
    ''' Imprime el reporte Z
    ''' </summary>
    Public Shared Sub RptZIF()

        Try
            ' Unlike RptXIF, the exception is rethrown, so a failed Z report reaches the caller.
            TfhkaIF.PrintZReport()
        Catch ex As Exception
            Throw

        End Try
    End Sub


    ''' <summary>
    ''' Reprints a document range. iTipoDoc 0, 1 and 2 pick the document prefix; any other value
    ''' leaves the prefix empty. It uses the same command format as putCopy.
    ''' </summary>
    Public Shared Sub ImprimirTran(iTipoDoc As Int32, iDesde As Int32, iHasta As Int32)
        Dim ctrip As String = ""
        Select Case iTipoDoc
            Case 0
                ctrip = EmbeddedStrings.ReadString(8964)
            Case 1
                ctrip = EmbeddedStrings.ReadString(30956)
            Case 2
                ctrip = EmbeddedStrings.ReadString(150217)
        End Select
        Dim mGr = String.Format(EmbeddedStrings.ReadString(314342), ctrip, iDesde, iHasta)
        TfhkaIF.SendCmd(mGr)
    End Sub


    ''' <summary>
    ''' Sends four fixed commands in order, the second one carrying the model name. Results are
    ''' discarded.
    ''' </summary>
    Public Shared Sub NoFiscalIF()
        Dim Abrio As Boolean = False
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(314867))
        Abrio = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(314936), FiscalGlobals.PrinterModel))
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(314967))
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(315004))
    End Sub

    Public Shared Sub Reset()
        Try
            ' Any exception from the reset command is ignored.
            Dim Abrio As Boolean = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(315065))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each text line is wrapped in the same format and sent on its own, then a closing command
    ''' ends the non-fiscal block. PrintDocFiscal uses it for the merchant text.
    ''' </summary>
    Public Shared Sub NoFiscalIF(lImp As List(Of String))
        Dim Abrio As Boolean = False
        For Each it In lImp
            Abrio = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315068), it))
        Next
        Abrio = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(315081))
    End Sub
    Public Shared Sub printConfiguracion()
        ' Sends a single fixed command, the same one that SendTarj sends at its end.
        Dim Abrio As Boolean = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(110594))
    End Sub

    Public Shared Sub SendTarj(oPag As cIntrPagoImpFiscal)
        ' Sets up the payment method names on the printer. It sends one command for each index
        ' from 7 through 24, optionally switches on IGTF settings, sends six fixed payment names
        ' and the numbered non-IGTF payments, and ends with the command printConfiguracion sends.
        ' Each text is cut to 14 characters.
        SharedServices.TextLogger.TXTLogJson(EmbeddedStrings.ReadString(315094))
        SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315127), FiscalGlobals.PrinterModel))
        Dim IRng As Int32
        Select Case FiscalGlobals.PrinterModel
            Case EmbeddedStrings.ReadString(210332), EmbeddedStrings.ReadString(210395), EmbeddedStrings.ReadString(210347), EmbeddedStrings.ReadString(210406), EmbeddedStrings.ReadString(210372)
                IRng = 19     'numero de item hasta donde se van a recorrer los remarks para la impresion
            Case Else
                IRng = 16     'numero de item hasta donde se van a recorrer los remarks para la impresion
        End Select
        ' Indexes are sent as two digits, so 7 goes out as 07, and each result is logged.
        For i = 7 To 24

            Dim Establecida As Boolean = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315184), i.ToString.PadLeft(2, "0")))

            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315195), i, Establecida))
        Next
        'activar el modo IGTF 
        If oPag.UsarIGTF Then
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315270), oPag.UsarIGTF))
            Dim oS3 As TfhkaNet.IF.VE.S3PrinterData = TfhkaIF.GetS3PrinterData

            ' These two commands are sent whenever UsarIGTF is set; the third one follows only if
            ' at least one payment is marked IGTF.
            Dim Establecida As Boolean = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(315355))
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315368), Establecida))

            Establecida = TfhkaIF.SendCmd(EmbeddedStrings.ReadString(315421))
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315434), Establecida))

            If oPag.liPag.Where(Function(it) it.IGTF).ToList.Count > 0 Then
                SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315515), oPag.liPag.Where(Function(it) it.IGTF).ToList.Count))
                TfhkaIF.SendCmd(EmbeddedStrings.ReadString(315596))
            End If

        End If
        'Imprime Forma de Pago 1: Efectivo
        TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315617), Left(oPag.Efectivo, 14)))
        'Imprime Forma de Pago 2: Cheque
        Dim rrrC = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315632), Left(oPag.Cheque, 14)))
        'Imprime Forma de Pago 3: Adelanto
        TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315647), Left(oPag.Adelando, 14)))
        'Imprime Forma de Pago 4: Impuesto
        Dim rrrI = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315662), Left(oPag.Impuesto, 14)))
        ' Credit and card names follow the four commented payment names, each cut to 14 characters
        ' like the others.
        Dim rrr5 = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315677), Left(oPag.Credito, 14)))
        Dim rr6 = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315692), Left(oPag.Tarjetas, 14)))

        ' Only non-IGTF payments get a numbered name; Nro 5 goes out as 05 with its description
        ' cut to 14 characters.
        For Each it In oPag.liPag.Where(Function(t) Not t.IGTF).ToList
            Dim Rr7 = TfhkaIF.SendCmd(String.Format(EmbeddedStrings.ReadString(315707), it.Nro.ToString.PadLeft(2, "0"), Left(it.Descrip, 14)))
            SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(315724), it.Nro, Rr7))
        Next
        ' The closing command matches printConfiguracion, so setting up the names ends with the
        ' same step.
        TfhkaIF.SendCmd(EmbeddedStrings.ReadString(110594))
    End Sub
End Class
