' Drives a fiscal printer through one shared DfiscalCom driver object. OpenP opens the serial
' port, and GetSerial stores the device serial in FiscalGlobals.NoModel, which getId and
' GetUltTransaccion read later. PrintDocFiscal prints a sale or credit note in three stages:
' header (openFacFiscDFRD), items (cImprDetRenDF), then discount, notes, payments and closing
' (cImprDetRenglCier). Each stage runs only after the one before it succeeds, and the open
' document is cancelled otherwise. Driver calls return a UInteger code where 0 means success, and
' nonzero codes are described by ErrorDescriptions and written to the JSON text log. The ids in
' the transaction's configuration list LImp decide which optional comment lines are printed.
Imports App

Public Class DfiscalPrinter
    Const sMaquinaFiscal As String = "SW17JST200000"
    ''' <summary>
    ''' Every method below goes through this single driver instance, so the port opened by OpenP
    ''' stays in use until CloseP runs, and all calls share that one connection.
    ''' </summary>
    Private Shared cFiscal As New DfiscalCom.DfiscalComClass
    ''' <summary>
    ''' Returns the description of the driver's result code, so callers get text back on success as
    ''' well as on failure; only nonzero codes are logged.
    ''' </summary>
    Public Shared Function OpenP(ByVal oC As CydeTra.cConfig) As String
        ' The port number is taken from the configured name by removing "COM", so "COM3" opens
        ' port 3 at 9600 baud. A name that is not COM followed by a number makes CUShort throw.
        Dim iError As UInteger = cFiscal.AbrirPuerto(CUShort(oC.Puerto.Replace("COM", "")), 9600)
        Dim sError As String = ErrorDescriptions.DescribeErrorCode(iError)
        If iError <> 0 Then
            SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr5, iError, sError))
        End If
        Debug.Print(EmbeddedStrings.ReadString(320253))
        Return ErrorDescriptions.DescribeErrorCode(iError)
    End Function
    Public Shared Function CloseP() As String
        Dim iError As UInteger = cFiscal.CerrarPuerto
        Debug.Print("CloseP")
        Return ""
    End Function
    ''' <summary>
    ''' Must run before getId and GetUltTransaccion, because they decide what to return from the
    ''' FiscalGlobals.NoModel value set here. A failed query sets that value to an empty string
    ''' instead of leaving the old one.
    ''' </summary>
    Public Shared Function GetSerial() As String
        Dim iError As UInteger = cFiscal.ObtenerDatosSerializacion()
        If iError = 0 Then
            FiscalGlobals.NoModel = cFiscal.RetornoObtenerDatosSerializacion().sSerialFiscal.Trim
        Else
            Dim sError As String = ErrorDescriptions.DescribeErrorCode(iError)
            FiscalGlobals.NoModel = ""
            SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr5, iError, sError))
        End If
        Debug.Print(String.Format(StTxtSerial, FiscalGlobals.NoModel))
        Return FiscalGlobals.NoModel
    End Function
    ''' <summary>
    ''' Returns the mechanism id only if the characteristics query succeeds and a serial has already
    ''' been stored by GetSerial. Without a serial it returns a fixed embedded string, and on a
    ''' driver error it returns an empty string after logging.
    ''' </summary>
    Public Shared Function getId() As String
        Dim iError As UInteger
        Dim sError As String
        Dim sRetorno As String = ""
        iError = cFiscal.ObtenerCaracteristicasPc
        If iError = 0 Then
            If FiscalGlobals.NoModel <> StTxtVacio And FiscalGlobals.NoModel.Length > 0 Then
                sRetorno = cFiscal.RetornoObtenerCaracteristicasPC().usIdMecanismo
            Else
                sRetorno = EmbeddedStrings.ReadString(320355)
            End If
        Else
            sError = ErrorDescriptions.DescribeErrorCode(iError)
            sRetorno = ""
            SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr6, iError, sError))
        End If
        Return sRetorno
    End Function
    ''' <summary>
    ''' Maps the printer's reported response code to a status object. Code 0 gives StOK with "00" as
    ''' its code text, and any other code gives StError with the number and its description.
    ''' PrintDocFiscal prints only when EstadoNumero is StOK.
    ''' </summary>
    Public Shared Function getEstadoImpresora() As cEstadoImpresora
        Dim iError As UInteger = cFiscal.ObtenerEstado()
        If iError = 0 Then
            With cFiscal.RetornoObtenerEstado()
                Dim iError2 As UInteger = .usCodigoRespuesta
                Dim sError2 As String = ErrorDescriptions.DescribeErrorCode(iError2)
                If iError2 = 0 Then 'N/A - No hay error
                    Return cEstadoImpresora.Create(StOK, "00", StOK)
                Else
                    Return cEstadoImpresora.Create(StError, String.Format("ERR: {0} - {1}", iError2, sError2), String.Format("ERR: {0}", iError2))
                End If
            End With
        Else
            Dim sError As String = ErrorDescriptions.DescribeErrorCode(iError)
            SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr7, iError, sError))
        End If
        Return cEstadoImpresora.Create(StOK, "", "")
    End Function
    Public Shared Function GetUltTransaccion() As String
        Dim iError As UInteger = 99
        If iError = 0 Then
            With cFiscal.RetornoDatosMaestroTransacciones()
                Dim iTipoD = .usTipoDocumento
                Dim iNumeroD = cFiscal.RetornoDatosMaestroTransacciones().uiNumeroDocumento
                Return iNumeroD.ToString
            End With
        Else
            If FiscalGlobals.NoModel <> StTxtVacio Then
                Dim sError As String = ErrorDescriptions.DescribeErrorCode(iError)
                SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr8, iError, sError))
            Else
                Return EmbeddedStrings.ReadString(320622)
            End If
        End If
        Return "0"
    End Function
    Public Shared Function GetZNumber() As Integer
        Return 0
    End Function
    ''' <summary>
    ''' The X report is sent straight to the device, and only a nonzero result leaves a trace, as a
    ''' log entry; the caller gets nothing back.
    ''' </summary>
    Public Shared Sub PrintXReport()
        Dim iError As UInteger = cFiscal.ReporteX
        Dim sError As String = ErrorDescriptions.DescribeErrorCode(iError)
        If iError = 0 Then
        Else
            sError = ErrorDescriptions.DescribeErrorCode(iError)
            SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr9, iError, sError))
        End If
    End Sub
    ''' <summary>
    ''' Works like PrintXReport but sends a Z report, logging failures under a separate message
    ''' format.
    ''' </summary>
    Public Shared Sub PrintZReport()
        Dim iError As UInteger = cFiscal.ReporteZ
        Dim sError As String = ErrorDescriptions.DescribeErrorCode(iError)
        If iError = 0 Then
        Else
            sError = ErrorDescriptions.DescribeErrorCode(iError)
            SharedServices.TextLogger.TXTLogJson(String.Format(StTxtErr10, iError, sError))
        End If
    End Sub
    ''' <summary>
    ''' Prints a four-line non-fiscal document: open, four text lines with the printer model in the
    ''' second, then close. Each call overwrites iError, so no step's result is checked.
    ''' </summary>
    Public Shared Sub NoFiscalIF()
        Dim iError As UInteger = cFiscal.AbrirCNF()
        iError = cFiscal.LineaCNF(StTxtAFConsult, 0, 0, 0, 0, False)
        iError = cFiscal.LineaCNF(String.Format(StTxtRIF, FiscalGlobals.PrinterModel), 0, 0, 0, 0, False)
        iError = cFiscal.LineaCNF(StTxtPrueba, 0, 0, 0, 0, False)
        iError = cFiscal.LineaCNF(StTxtNFiscal, 0, 0, 0, 0, False)
        iError = cFiscal.CerrarCNF()
    End Sub
    ''' <summary>
    ''' Runs the three printing stages in order: an item is never sent before the header has opened,
    ''' and closing never happens unless every item was processed. If any stage fails, CancelarCF
    ''' discards the open document, and the returned response carries the opened, processed and
    ''' closed flags plus the failing item. This lets the caller see which stage stopped.
    ''' </summary>
    Public Shared Function PrintDocFiscal(ByVal oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        Dim iErr As UInteger
        Dim oCImpRensp As New CydeTra.cRespProv 'Respuesta
        Dim oCImpRenglRens As CydeTra.cRespItem = CydeTra.cRespItem.ctr("", 0)
        Dim bCierre As Boolean = False
        ' The printer state is queried first, and a non-OK state returns an empty response before
        ' anything is sent to the device.
        Dim oEstImpresora As cEstadoImpresora = getEstadoImpresora()
        If oEstImpresora.EstadoNumero = StOK Then
            oCImpRensp = openFacFiscDFRD(oTF)
            If oCImpRensp.Apertura Then
                oCImpRenglRens = cImprDetRenDF(oTF)
            End If
            If oCImpRenglRens.Procesado Then
                bCierre = cImprDetRenglCier(oTF)
            End If
            If oCImpRensp.Apertura And oCImpRenglRens.Procesado And bCierre Then
                Return oCImpRensp
            Else
                iErr = cFiscal.CancelarCF()
                Return CydeTra.cRespProv.ctr(oCImpRensp.Apertura, oCImpRenglRens.Procesado, bCierre, oCImpRenglRens)
            End If
        Else
            Return CydeTra.cRespProv.ctr()
        End If
    End Function
    ''' <summary>
    ''' Opens the fiscal document and prints the header comment lines. Only the AbrirCF result
    ''' decides success; the results of the comment lines are kept in [iN] and never checked.
    ''' </summary>
    Private Shared Function openFacFiscDFRD(ByVal cTrans As CydeTra.cCydeTra) As CydeTra.cRespProv
        Dim iError As UInteger
        Dim iNumeroD As UInteger
        Dim [iN] As UInteger
        'Imprimir cabecera de fiscal
        With cTrans.oTransERP
            ' Any type other than StTipoFacF opens as type 1, and a credit note (StTipoFacNC) is
            ' also forced to type 1 and gets the original invoice's reference.
            Dim iTipoFac = If(.TipoFac = StTipoFacF, 0, 1)
            Dim lImpFac As String() = {StIdLinUsVend, StIdLinUsVend2}
            Dim nFFactOrig As String = ""
            Dim qFFactorig As String = ""
            Dim pFFactOrig As String = ""
            If .TipoFac = StTipoFacNC Then
                iTipoFac = 1
                ' CInt drops leading zeros from the original number, so 00123 is sent as 123. The
                ' date goes as ddMMyyyy, so 5 March 2024 becomes 05032024.
                nFFactOrig = CStr(CInt(.oReferencia.NumeroF))
                qFFactorig = .oReferencia.Fecha.ToString("ddMMyyyy")
                pFFactOrig = .oReferencia.NumeroP
            End If
            iError = cFiscal.AbrirCF(iTipoFac, EmbeddedStrings.ReadString(320895), EmbeddedStrings.ReadString(320895), .Descrip, .oClient.ID3, 0, nFFactOrig, qFFactorig, pFFactOrig, 0)
            iNumeroD = cFiscal.RetornoAbrirCF.uiNumeroDocumento

            [iN] = cFiscal.ComentarioCF(String.Format(EmbeddedStrings.ReadString(10022), .Direc1, .Direc2), 0, 0, 0, 0, False)
            [iN] = cFiscal.ComentarioCF(String.Format("Telf: {0}", .Telef), 0, 0, 0, 0, False)
            [iN] = cFiscal.ComentarioCF(String.Format("Direcci√≥n: {0}", .NumeroD), 0, 0, 0, 0, False)
            ' Only the user/seller line ids present in the configuration are printed, in LImp's
            ' order. If both ids are listed, both variants are printed, one with the seller code
            ' and one with the seller description.
            For Each oRec In cTrans.oConfig.LImp.Where(Function(x) lImpFac.Contains(x.id)).ToList
                Select Case oRec.id
                    Case StIdLinUsVend
                        [iN] = cFiscal.ComentarioCF(String.Format("Usuario: {0} Vend: {1}", .CodUsua, .CodVend), 0, 0, 0, 0, False)
                    Case StIdLinUsVend2
                        [iN] = cFiscal.ComentarioCF(String.Format("Usuario: {0} Vend: {1}", .CodUsua, .DescVend), 0, 0, 0, 0, False)
                End Select
            Next
        End With
        System.Threading.Thread.Sleep(250)
        If iError = 0 Then
            ' The success message includes the document number the driver returned from AbrirCF,
            ' together with the stored serial.
            Return CydeTra.cRespProv.ctr(String.Format("Imprimiendo Documento Nro: {0}", iNumeroD), FiscalGlobals.NoModel, "")
        Else
            Return CydeTra.cRespProv.ctr()
        End If
    End Function
    ''' <summary>
    ''' Sends each transaction item followed by its configured extra lines. The loop stops at the
    ''' first item ItemCF rejects and returns a response naming that item's code and line number.
    ''' After a successful item the response is reset to the default one.
    ''' </summary>
    Private Shared Function cImprDetRenDF(ByVal cTrans As CydeTra.cCydeTra) As CydeTra.cRespItem
        Dim iError As UInteger
        Dim [iN] As UInteger
        Dim lImpItem As String() = FiscalCatalog.getLImpDetalle()
        Dim iAccImpI As Integer = 0
        Dim sAccIn = ""
        Dim oRespItem As New CydeTra.cRespItem
        With cTrans.oTransERP
            For Each oRI In .lItemsTrans
                ' Format "0.000" has no thousands separator, so the only comma possible is a comma
                ' decimal separator. In a comma culture 2.5 becomes "2500", while in a dot culture
                ' it stays "2.500".
                Dim sCantI = oRI.Cantidad.ToString("0.000").Replace(",", "")
                Dim sPrecI = oRI.Precio.ToString("0.000").Replace(",", "")
                Dim iTIva As Integer = 0
                ' Exempt items always go with tax type 0. Non-exempt items pass TipoIVA 1, 2 or 3
                ' through unchanged, and any other TipoIVA also falls back to 0.
                If oRI.EsExento = 0 Then
                    Select Case oRI.TipoIVA
                        Case 1
                            iTIva = 1
                        Case 2
                            iTIva = 2
                        Case 3
                            iTIva = 3
                    End Select
                Else
                    iTIva = 0
                End If
                iError = cFiscal.ItemCF(CUShort(iAccImpI), oRI.Descrip1, oRI.CodItem, sCantI, "", sPrecI, iTIva, 3, 3)
                ' The item's comment lines follow the ids in LImp that also appear in
                ' FiscalCatalog.getLImpDetalle, in LImp's order. Most ids print their own field as
                ' a separate line, and only non-empty fields are printed.
                For Each oRec In cTrans.oConfig.LImp.Where(Function(x) lImpItem.Contains(x.id)).ToList
                    Select Case oRec.id
                        Case StIdLinItemLote
                            If oRI.Descrip2.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip2, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemSeri
                            If oRI.Descrip3.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip3, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri4
                            If oRI.Descrip4.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip4, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri5
                            If oRI.Descrip5.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip5, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri6
                            If oRI.Descrip6.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip6, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri7
                            If oRI.Descrip7.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip7, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri8
                            If oRI.Descrip8.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip8, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri9
                            If oRI.Descrip9.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip9, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescri10
                            If oRI.Descrip10.Length > 0 Then
                                [iN] = cFiscal.ComentarioCF(oRI.Descrip10, 0, 0, 0, 0, False)
                            End If
                        Case StIdLinItemDescDp
                            If oRI.DescuentoPorc <> 0 Then
                                [iN] = cFiscal.ComentarioCF(String.Format("Descuento de:{0}  Precio orig: {1}", oRI.DescuentoPorc, oRI.PriceO), 0, 0, 0, 0, False)
                            End If
                        Case StIdLinDatosEquip
                            If oRI.Refere.Length > 0 Then
                                ' Values are joined with StTxtMarcador, with no marker before the
                                ' first, and go out as one comment line after the item's other
                                ' lines.
                                sAccIn = If(sAccIn.Length > 0, sAccIn & StTxtMarcador, "") & oRI.Refere
                            End If
                        ' The lot number joins the same combined line as the equipment reference,
                        ' so with both present the line reads Refere, then StTxtMarcador, then
                        ' NroLote.
                        Case StIdLinnroDoc
                            If oRI.NroLote.Length > 0 Then
                                sAccIn = If(sAccIn.Length > 0, sAccIn & StTxtMarcador, "") & oRI.NroLote
                            End If
                        Case StIdLinItemPuesto
                            If oRI.PuestoI.Length > 0 Then
                                sAccIn = If(sAccIn.Length > 0, sAccIn & StTxtMarcador, "") & oRI.PuestoI
                            End If
                        Case StIdLinItemMeca
                            If oRI.MecaCod.Length > 0 Then
                                ' The mechanism is written as [code] followed by its description,
                                ' for example [M01]Pump, before being added to the combined line.
                                sAccIn = If(sAccIn.Length > 0, sAccIn & StTxtMarcador, "") & String.Format("[{0}]{1}", oRI.MecaCod, oRI.MecaDescrip)
                            End If
                    End Select
                Next
                ' The combined line is cleared after printing, so one item's values never carry
                ' over into the next item's line.
                If sAccIn.Length > 0 Then
                    [iN] = cFiscal.ComentarioCF(sAccIn, 0, 0, 0, 0, False)
                    sAccIn = ""
                End If

                System.Threading.Thread.Sleep(250)

                With cFiscal.RetornoItemCF()
                    Dim iCantItems As UInteger = .usCantidadItems
                End With
                ' Only ItemCF's result is checked here; a failed comment line does not stop the
                ' loop.
                If iError <> 0 Then
                    oRespItem = CydeTra.cRespItem.ctr(oRI.CodItem, oRI.NroLinea)
                    Exit For
                End If
                oRespItem = CydeTra.cRespItem.ctr()
            Next
        End With
        Return oRespItem
    End Function
    ''' <summary>
    ''' Applies the global discount, subtotal, closing notes and payments, then closes the document.
    ''' It returns True only if both the last of the discount/subtotal calls (SubtotalCF) and
    ''' CerrarCF return 0; the results of notes and payments are not checked.
    ''' </summary>
    Private Shared Function cImprDetRenglCier(ByVal cTrans As CydeTra.cCydeTra) As Boolean
        Dim iError As UInteger
        Dim [iN] As UInteger
        Dim iErrorCierre As UInteger
        Dim lImpCierre As String() = FiscalCatalog.getLImpCierre()
        With cTrans.oTransERP
            'Imprimir descuento global
            If .Descuentos > 0 Then
                ' The percentage is formatted with two decimals and then converted with CUShort.
                ' In a comma culture 10 becomes "10,00", then "1000" once the comma is removed,
                ' while in a dot culture "10.00" converts to 10.
                Dim sPorcD = .DescuentosPorc.ToString("0.00").Replace(",", "")
                iError = cFiscal.DescuentoCF(0, "", CUShort(sPorcD))
            End If
            iError = cFiscal.SubtotalCF(1)
            ' Closing notes follow the ids in LImp that appear in FiscalCatalog.getLImpCierre, and
            ' each note prints only when it is not empty.
            For Each oRec In cTrans.oConfig.LImp.Where(Function(x) lImpCierre.Contains(x.id)).ToList
                Select Case oRec.id
                    Case StIdLinNotasF1
                        If .Notas1.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas1, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF2
                        If .Notas2.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas2, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF3
                        If .Notas3.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas3, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF4
                        If .Notas4.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas4, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF5
                        If .Notas5.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas5, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF6
                        If .Notas6.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas6, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF7
                        If .Notas7.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas7, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF8
                        If .Notas8.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas8, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF9
                        If .Notas9.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas9, 0, 0, 0, 0, False)
                        End If
                    Case StIdLinNotasF10
                        If .Notas10.Length > 0 Then
                            [iN] = cFiscal.ComentarioCF(.Notas10, 0, 0, 0, 0, False)
                        End If
                End Select
            Next
            ' Each payment kind with a positive amount is sent with its own payment code: CancelE
            ' as 0, CancelT as 1, CancelC as 3 and Credito as 7, the last one labelled with
            ' StTxtCredito. The amounts are formatted like the item prices.
            If .CancelE > 0 Then
                'Pagos
                Dim sEfSB = .CancelE.ToString("0.00").Replace(",", "")
                Dim idxP = cFiscal.PagoCF(1, CUShort(0), "", sEfSB)
            End If
            If .CancelC > 0 Then
                'Pagos
                Dim sEfSB = .CancelC.ToString("0.00").Replace(",", "")
                Dim idxP = cFiscal.PagoCF(1, CUShort(3), "", sEfSB)
            End If
            If .CancelT > 0 Then
                'Pagos
                Dim sEfSB = .CancelT.ToString("0.00").Replace(",", "")
                Dim idxP = cFiscal.PagoCF(1, CUShort(1), "", sEfSB)
            End If
            If .Credito > 0 Then
                'Pagos
                Dim sEfSB = .Credito.ToString("0.00").Replace(",", "")
                Dim idxP = cFiscal.PagoCF(1, CUShort(7), StTxtCredito, sEfSB)
            End If
        End With
        System.Threading.Thread.Sleep(250)

        'Cerramos el documento
        iErrorCierre = cFiscal.CerrarCF()
        ' Or is used rather than OrElse, but both values are already computed, so the result is
        ' False whenever either code is nonzero.
        If iError <> 0 Or iErrorCierre <> 0 Then
            Return False
        End If
        Return True
    End Function
End Class
