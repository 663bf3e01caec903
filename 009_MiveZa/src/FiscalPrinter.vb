' Drives a fiscal printer through PrinterApi to print an invoice or credit note from an ERP
' transaction. It also exposes helpers for the port, printer status, reports and counters.
' PrintDocFiscal checks the printer status first, then calls AbrirFactura, ImprimeDetalles and
' PagarFactura in that order; each step runs only if the one before it succeeded. After a
' successful close it reads the new document number and the next Z number. All methods share two
' static fields: Serial, which every PrinterApi call overwrites with its reply, and LogPrinter,
' which collects trace messages for the current document.
Imports CydeTra
Imports TalteRex.Extensiones
Imports MiveZa.MonitoreoClass
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports MiveZa.MiveZaService
Imports System.Threading
Imports App

Public Class FiscalPrinter
    ''' <summary>
    ''' Holds the reply of the most recent PrinterApi call. AbrirFactura and ImprimeDetalles treat
    ''' "0" as success, and every later call overwrites it, so it must be read right after the call
    ''' it belongs to.
    ''' </summary>
    Private Shared Serial As String
    ''' <summary>
    ''' Trace lines for the document being printed. PrintDocFiscal replaces the list at the start
    ''' and returns it in the response; the helper methods only append to it.
    ''' </summary>
    Private Shared LogPrinter As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Returns an empty cRespProv without printing when the status is neither "000" nor the NAK
    ''' marker Mensaje319. On full success the response carries the document number, the formatted Z
    ''' number and the log. Otherwise cRespProv.ctr receives the three step flags, the item result
    ''' and the log.
    ''' </summary>
    Public Shared Function PrintDocFiscal(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv

        With oTF.oTransERP

            With oTF.oConfig
                LogPrinter = New List(Of String)

                ' Overwrites the config's list with only its active entries, so the catalog
                ' filters in ImprimeDetalles and PagarFactura see just the enabled options.
                .LImp = .LImp.Where(Function(p) p.act = True).ToList

                Dim Resp As New cRespProv
                ' Starts with an empty item result, so when the document fails to open, the item
                ' check below reads this initial value.
                Dim RespImp As cRespItem = cRespItem.ctr("", 0)
                Dim RespFact As Boolean = False

                Dim Estado = getEstadoImpresora()
                LogPrinter.Add(String.Format(resMensajes.Mensaje91, Estado.EstadoNumero))
                ' Status "000" is a normal reply, and Mensaje319 is the value getEstadoImpresora
                ' assigns when the reply is a bare NAK. Either one lets printing go ahead.
                Select Case Estado.EstadoNumero
                    Case "000", resMensajes.Mensaje319
                    Case Else
                        Return New cRespProv()
                End Select

                Resp = AbrirFactura(oTF)

                If Resp.Apertura = True Then
                    RespImp = ImprimeDetalles(oTF)
                End If

                ' Payment and closing run only when every item line was accepted. On a rejected
                ' line, ImprimeDetalles has already cancelled the document.
                If RespImp.Procesado = True Then
                    RespFact = PagarFactura(oTF)
                End If

                If Resp.Apertura And RespImp.Procesado And RespFact Then
                    ' GetLastDoc and GetZNumber query the printer again after the document is
                    ' closed.
                    Resp.Numero = GetLastDoc(oTF.oTransERP)
                    Resp.NumeroZ = String.Format(resMensajes.Mensaje148, GetZNumber)
                    Resp.WSObjeto = LogPrinter
                    Return Resp
                Else
                    Return cRespProv.ctr(Resp.Apertura, RespImp.Procesado, RespFact, RespImp, LogPrinter)
                End If
            End With

        End With

    End Function

    ''' <summary>
    ''' Opens a fiscal invoice ("FA") or credit note ("NC") header, with the client name cut to 35
    ''' characters and ID3 cut to 12. The name is the longer of the client's DescripExt and the
    ''' transaction's Descrip. For example, lengths 40 and 20 select DescripExt and print its first
    ''' 35 characters.
    ''' </summary>
    Private Shared Function AbrirFactura(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv

        With oTF.oTransERP

            Dim Razon = If(.oClient.DescripExt.Length > .Descrip.Length, .oClient.DescripExt, .Descrip)

            Select Case .TipoFac
                Case "FA"
                    Serial = PrinterApi.Factura(Strings.Left(Razon, 35), Strings.Left(.oClient.ID3, 12))
                    LogPrinter.Add(String.Format(resMensajes.Mensaje92, Strings.Left(Razon, 35), Strings.Left(.oClient.ID3, 12), Serial))
                ' When the reference's NumeroF is the literal "FACTURA NO FISCAL", a fixed invoice
                ' number, the printer's NoModel and the current time replace the reference data.
                ' With no reference at all, the number and model stay empty and the date keeps the
                ' default Date value.
                Case "NC"
                    Dim FactA = ""
                    Dim ProvA = ""
                    Dim FechA As Date

                    If Not .oReferencia Is Nothing Then
                        FactA = If(.oReferencia.NumeroF = "FACTURA NO FISCAL", "999999999999", .oReferencia.NumeroF)
                        ProvA = If(.oReferencia.NumeroF = "FACTURA NO FISCAL", FiscalGlobals.NoModel, .oReferencia.NumeroP)
                        FechA = If(.oReferencia.NumeroF = "FACTURA NO FISCAL", Now(), .oReferencia.Fecha)
                    End If

                    ' The reference date is sent through the stFecha extension, and its time is
                    ' sent separately as HHmmss.
                    Serial = PrinterApi.NotaC(Strings.Left(Razon, 35), Strings.Left(.oClient.ID3, 12), FactA, ProvA, FechA.stFecha(), FechA.ToString("HHmmss"))
                    LogPrinter.Add(String.Format(resMensajes.Mensaje93, Strings.Left(Razon, 35), Strings.Left(.oClient.ID3, 12), Serial))
            End Select

            ' A reply of "0" is read as an opened document. A TipoFac other than FA or NC sends no
            ' command, so this test then sees whatever Serial held from the previous call.
            If Serial = "0" Then
                Return cRespProv.ctr(String.Format(resMensajes.Mensaje24, 0), FiscalGlobals.NoModel, "")
            Else
                Return New cRespProv
            End If
        End With


    End Function

    ''' <summary>
    ''' Sends one product line per transaction item and stops at the first rejected line. Each
    ''' line's text (Ref1) and an optional comment line (Ref2) are built from the config options
    ''' listed by FiscalCatalog.getLImpDetalle. The options are applied in the order they appear in
    ''' the config list.
    ''' </summary>
    Private Shared Function ImprimeDetalles(oTF As CydeTra.cCydeTra) As CydeTra.cRespItem
        With oTF.oTransERP

            Dim Resp As New cRespItem
            ' Upper limit on the characters of product text passed to Producto.
            Dim MaxItem As Integer = 77

            Dim LImpDetalle() = FiscalCatalog.getLImpDetalle()

            Dim LImp = oTF.oConfig.LImp.Where(Function(p) LImpDetalle.Contains(p.id)).ToList

            For Each oItemTrans In .lItemsTrans

                Dim Ref1 As String = oItemTrans.Descrip1
                Dim Ref2 = ""

                ' A 250 ms pause before each item spaces out the commands sent to the printer.
                Threading.Thread.Sleep(250)

                For Each oImp In LImp
                    Select Case oImp.id
                        ' Because options run in list order, FISCALREF1 replaces Ref1 outright and
                        ' discards any text that earlier options appended. FISCALREF2 to
                        ' FISCALREF5 append to Ref1.
                        Case "FISCALREF1"
                            If oItemTrans.CodItem.Length > 0 Then Ref1 = String.Format("{0}-{1}", oItemTrans.CodItem, oItemTrans.Descrip1)
                        Case "FISCALREF2"
                            If oItemTrans.Descrip2.Length > 0 Then Ref1 += String.Format(resMensajes.Mensaje75, oItemTrans.Descrip2)
                        Case "FISCALREF3"
                            If oItemTrans.Descrip3.Length > 0 Then Ref1 += String.Format(resMensajes.Mensaje75, oItemTrans.Descrip3)
                        Case "FISCALREF4"
                            If oItemTrans.Descrip4.Length > 0 Then Ref1 += String.Format(resMensajes.Mensaje75, oItemTrans.Descrip4)
                        Case "FISCALREF5"
                            If oItemTrans.Descrip5.Length > 0 Then Ref1 += String.Format(resMensajes.Mensaje75, oItemTrans.Descrip5)
                        Case "FISCALREF6"
                            If oItemTrans.DescuentoPorc <> 0 Then Ref2 += String.Format(resMensajes.Mensaje105, oItemTrans.DescuentoPorc, oItemTrans.PriceO)
                        Case "FISCALREF7"
                            If oItemTrans.Refere.Length > 0 Then Ref2 += String.Format(resMensajes.Mensaje116, oItemTrans.Refere)
                        Case "FISCALREF8"
                            If oItemTrans.EsServ = 0 Then Ref2 += String.Format(resMensajes.Mensaje126, oItemTrans.Existen)
                        Case "FISCALREF9"
                            If oItemTrans.NroLote.Length > 0 Then Ref2 += String.Format(resMensajes.Mensaje139, oItemTrans.NroLote)
                        Case "FISCALREF10"
                            If oItemTrans.FechaV > #1/1/2022# Then Ref2 += String.Format(resMensajes.Mensaje140, oItemTrans.FechaV)
                        Case "FISCALREF11"
                            If oItemTrans.PuestoI.Length > 0 Then Ref2 += String.Format(resMensajes.Mensaje150, oItemTrans.PuestoI)
                        Case "FISCALREF12"
                            If oItemTrans.MecaCod.Length > 0 Then Ref2 += String.Format(resMensajes.Mensaje179, oItemTrans.MecaCod, oItemTrans.MecaDescrip)
                        Case "FISCALREF13"
                            If oItemTrans.Unidad.Length > 0 Then Ref2 += String.Format(resMensajes.Mensaje180, oItemTrans.Unidad)
                        Case "FISCALREF14"
                            ' FISCALREF14 assigns rather than appends, so this item's serial list
                            ' replaces any Ref2 text built before it. Serials are matched on both
                            ' CodItem and NroLinea.
                            If oItemTrans.DEsSeri = 1 Then
                                Dim lSerials As String() = .lItemsSerials.
                                                            Where(Function(s) s.CodItem = oItemTrans.CodItem AndAlso s.NroLinea = oItemTrans.NroLinea).
                                                            Select(Function(s) s.NroSerial).ToArray

                                Ref2 = String.Join(", ", lSerials)
                            End If
                    End Select
                Next

                ' The extra line prints as a comment before the product. Its reply is overwritten
                ' by the Producto reply, so only the product result decides success.
                If Ref2.Length > 0 Then
                    Serial = PrinterApi.Comentario(String.Format(resMensajes.Mensaje177, Ref2))
                End If

                Dim taxID As String

                ' EsExento values 1 and 2 map to fixed tax codes from resMensajes. Otherwise the
                ' rate times 100 becomes a four-digit code: MtoTax 16 gives "1600" and MtoTax 8
                ' gives "0800".
                Select Case oItemTrans.EsExento
                    Case 1
                        taxID = resMensajes.Mensaje53
                    Case 2
                        taxID = resMensajes.Mensaje182
                    Case Else
                        taxID = Convert.ToInt32((oItemTrans.MtoTax * 100)).ToString.PadLeft(4, "0"c)
                End Select

                ' Every run of characters outside the allowed set (letters, digits and the listed
                ' symbols) is replaced by Mensaje111.
                Ref1 = System.Text.RegularExpressions.Regex.Replace(Ref1, "[^a-zA-Z0-9-* ]+", resMensajes.Mensaje111)
                ' Texts of 21 to 33 characters are padded with asterisks to exactly 34. For
                ' example, 25 characters get 9 asterisks, while texts of 20 or fewer, or 34 or
                ' more, are left unchanged.
                Ref1 = If(Ref1.Length >= 21 AndAlso Ref1.Length < 34, Ref1.PadRight(34, "*"c), Ref1)

                Serial = PrinterApi.Producto(Strings.Left(Ref1, MaxItem), oItemTrans.Cantidad.ToString("0.00"), oItemTrans.Precio.stDO(), taxID)
                LogPrinter.Add(String.Format(resMensajes.Mensaje166, Strings.Left(Ref1, MaxItem), oItemTrans.Cantidad, oItemTrans.Precio.stDO(), taxID, Serial))

                ' Any reply other than "0" records the failing item's code and line, cancels the
                ' open document and stops the loop. Each success resets Resp, so a default
                ' cRespItem after the loop means every item printed, including when there were no
                ' items.
                If Serial <> "0" Then
                    Resp = cRespItem.ctr(oItemTrans.CodItem, oItemTrans.NroLinea)
                    Serial = PrinterApi.Cancelar(resMensajes.Mensaje499, resMensajes.Mensaje500)
                    Exit For
                Else
                    Resp = New cRespItem()
                End If
            Next

            Return Resp

        End With


    End Function

    ''' <summary>
    ''' Totals or pays the open document, prints the closing comments, closes the document and
    ''' returns True. If the totalling reply is not "0", it cancels the document and returns False.
    ''' Closing options come from the config entries listed by FiscalCatalog.getLImpCierre.
    ''' </summary>
    Private Shared Function PagarFactura(oTF As CydeTra.cCydeTra) As Boolean

        With oTF.oTransERP

            Dim Msg As String = ""
            Dim TextoFact = If(.oClient.DescripExt.Length > .Descrip.Length, .oClient.DescripExt, .Descrip)

            Dim LImpCierre() = FiscalCatalog.getLImpCierre()

            Dim LImp = oTF.oConfig.LImp.Where(Function(p) LImpCierre.Contains(p.id)).ToList

            Threading.Thread.Sleep(250)

            LogPrinter.Add(resMensajes.Mensaje494)

            ' With a positive TGravableIGTF, the amount goes through Pagar, formatted by
            ' Mensaje100 after stDO and the removal of one embedded substring. Otherwise
            ' TotalizarFactura is used.
            If .TGravableIGTF > 0 Then
                LogPrinter.Add(resMensajes.Mensaje495)
                Try
                    Dim MontoTotal As String = String.Format(resMensajes.Mensaje100, .TGravableIGTF.stDO().Replace(EmbeddedStrings.ReadString(5077), ""))
                    Msg = PrinterApi.Pagar(MontoTotal)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje85, MontoTotal, Msg))
                Catch ex As Exception
                    Debug.Print(ex.Message)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje121, ex.Message))
                End Try
            Else
                LogPrinter.Add(resMensajes.Mensaje118)
                Msg = PrinterApi.TotalizarFactura
                LogPrinter.Add(String.Format(resMensajes.Mensaje107, Msg))
            End If

            If Msg = "0" Then
                LogPrinter.Add(String.Format(resMensajes.Mensaje88, Msg))

                ' The first five options are only collected as flags here. This makes the client
                ' code, name, address lines and phone print in a fixed order, whatever their order
                ' in the config.
                Dim Fact01 As Boolean = False
                Dim Fact02 As Boolean = False
                Dim Fact03 As Boolean = False
                Dim Fact04 As Boolean = False
                Dim Fact05 As Boolean = False
                For Each oImp In LImp
                    Select Case oImp.id
                        Case "FISCALCNF01"
                            Fact01 = True
                        Case "FISCALCNF02"
                            Fact02 = True
                        Case "FISCALCNF03"
                            Fact03 = True
                        Case "FISCALCNF04"
                            Fact04 = True
                        Case "FISCALCNF05"
                            Fact05 = True
                    End Select
                Next

                LogPrinter.Add(String.Format(resMensajes.Mensaje216, Fact01, Fact02, Fact03, Fact04, Fact05))

                If Fact01 Then
                    Serial = PrinterApi.Comentario(resMensajes.Mensaje198 + .CodClie)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje143, Serial))
                End If

                If Fact02 Then
                    Serial = PrinterApi.Comentario(resMensajes.Mensaje199 + TextoFact)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje144, Serial))
                End If

                ' An address line prints only if it has more than one character; the phone prints
                ' if it has at least one.
                If .Direc1.Length > 1 And Fact03 Then
                    Serial = PrinterApi.Comentario(.Direc1)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje262, Serial))
                End If

                If .Direc2.Length > 1 And Fact04 Then
                    Serial = PrinterApi.Comentario(.Direc2)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje272, Serial))
                End If

                If .Telef.Length > 0 And Fact05 Then
                    Serial = PrinterApi.Comentario(resMensajes.Mensaje209 + .Telef)
                    LogPrinter.Add(String.Format(resMensajes.Mensaje274, Serial))
                End If

                ' The document-number comment prints every time, whatever the options.
                Serial = PrinterApi.Comentario(resMensajes.Mensaje212 + .NumeroD)

                ' Only payments with a description and a positive amount print, with the
                ' description cut to 12 characters. An exception here is logged and does not stop
                ' the closing steps.
                Try
                    For Each oPay In .lPaysAll.Where(Function(p) p.IntPDescrip.Length > 0 And p.PagoMonto > 0)
                        Dim mensaje As String = String.Format(resMensajes.Mensaje241, oPay.IntPDescrip.stLeft(12), oPay.PagoMonto)
                        Serial = PrinterApi.Comentario(mensaje)
                        LogPrinter.Add(mensaje)
                        LogPrinter.Add(String.Format(resMensajes.Mensaje276, Serial))
                    Next
                Catch ex As Exception
                    LogPrinter.Add(String.Format(resMensajes.Mensaje317, ex.Message))
                End Try

                ' The remaining options print in config-list order. The note and purchase-order
                ' fields print only when they are non-empty.
                For Each oImp In LImp
                    Select Case oImp.id
                        Case "FISCALCNF06"
                            If .Notas1.Length > 0 Then Serial = PrinterApi.Comentario(.Notas1 + resMensajes.Mensaje111)
                        Case "FISCALCNF07"
                            If .Notas2.Length > 0 Then Serial = PrinterApi.Comentario(.Notas2 + resMensajes.Mensaje111)
                        Case "FISCALCNF08"
                            If .Notas3.Length > 0 Then Serial = PrinterApi.Comentario(.Notas3 + resMensajes.Mensaje111)
                        Case "FISCALCNF09"
                            If .Notas4.Length > 0 Then Serial = PrinterApi.Comentario(.Notas4 + resMensajes.Mensaje111)
                        Case "FISCALCNF10"
                            If .Notas5.Length > 0 Then Serial = PrinterApi.Comentario(.Notas5 + resMensajes.Mensaje111)
                        Case "FISCALCNF11"
                            If .Notas6.Length > 0 Then Serial = PrinterApi.Comentario(.Notas6 + resMensajes.Mensaje111)
                        Case "FISCALCNF12"
                            If .Notas7.Length > 0 Then Serial = PrinterApi.Comentario(.Notas7 + resMensajes.Mensaje111)
                        Case "FISCALCNF13"
                            If .Notas8.Length > 0 Then Serial = PrinterApi.Comentario(.Notas8 + resMensajes.Mensaje111)
                        Case "FISCALCNF14"
                            If .Notas9.Length > 0 Then Serial = PrinterApi.Comentario(.Notas9 + resMensajes.Mensaje111)
                        Case "FISCALCNF15"
                            If .Notas10.Length > 0 Then Serial = PrinterApi.Comentario(.Notas10 + resMensajes.Mensaje111)
                        Case "FISCALCNF16"
                            If .OrdenC.Length > 0 Then Serial = PrinterApi.Comentario(.OrdenC + resMensajes.Mensaje111)
                        Case "FISCALCNF17"
                            ' FISCALCNF17 and FISCALCNF18 print the total divided by and
                            ' multiplied by FiscalGlobals.MaxAmount. FISCALCNF19 prints the total
                            ' divided by Factor, but only when Factor exceeds 1.
                            Serial = PrinterApi.Comentario(String.Format(resMensajes.Mensaje355, .MtoTotal / FiscalGlobals.MaxAmount))
                        Case "FISCALCNF18"
                            Serial = PrinterApi.Comentario(String.Format(resMensajes.Mensaje356, .MtoTotal * FiscalGlobals.MaxAmount))
                        Case "FISCALCNF19"
                            If .Factor > 1 Then Serial = PrinterApi.Comentario(String.Format(resMensajes.Mensaje357, .MtoTotal / .Factor, .Factor))
                        Case "FISCALCNF20"
                            Serial = PrinterApi.Comentario(String.Format(resMensajes.Mensaje358, .CodUsua, .CodVend))
                    End Select
                Next

                ' A short pause comes before closing. CerrarDocumento's reply is logged, but True
                ' is returned whatever the comment and close replies were.
                Threading.Thread.Sleep(100)

                Serial = PrinterApi.CerrarDocumento
                LogPrinter.Add(String.Format(resMensajes.Mensaje328, Serial))
                Return True
            Else
                ' Cancels the document when totalling or payment did not return "0".
                Serial = PrinterApi.Cancelar(resMensajes.Mensaje499, resMensajes.Mensaje500)
                LogPrinter.Add(String.Format(resMensajes.Mensaje361, Serial))
                Return False
            End If

        End With
    End Function

    ''' <summary>
    ''' Invoices read their number from the status reply. Every other type, not only NC, uses
    ''' GetUltNC.
    ''' </summary>
    Private Shared Function GetLastDoc(oTransERP As cTransERP) As String

        If oTransERP.TipoFac = "FA" Then
            Return GetUltFact()
        Else
            Return GetUltNC()
        End If

    End Function

    ''' <summary>
    ''' Strips "COM" from the configured port and converts the rest to an integer, so "COM3" opens
    ''' port "3". A value that does not convert, or any failure in the call, returns an empty
    ''' string.
    ''' </summary>
    Public Shared Function OpenP(oConfig As cConfig) As String

        Try
            Dim Resp As String = ""

            Dim Puerto As Integer = oConfig.Puerto.ToString.Replace("COM", "")
            Serial = PrinterApi.AbrirPuerto(CStr(Puerto))
            Resp = Serial

            Return Resp
        Catch ex As Exception
            Debug.Print(ex.Message)
            Return ""
        End Try

    End Function

    Public Shared Sub CloseP()

        Serial = PrinterApi.CerrarPuerto

    End Sub

    ''' <summary>
    ''' Takes the model from the third field of the Consultar reply, with "W" replaced by an
    ''' embedded string, and stores it in FiscalGlobals.NoModel. Any exception, including a reply
    ''' with fewer than three fields, returns a fixed embedded string instead.
    ''' </summary>
    Public Shared Function GetSerial() As String
        Try
            Serial = PrinterApi.ObtenerSerial
            Dim Str = PrinterApi.Consultar.Split(","c)
            FiscalGlobals.NoModel = Str(2).Replace("W", EmbeddedStrings.ReadString(330386))

            ' The first three characters of the model select PrinterModel. An unlisted prefix
            ' leaves PrinterModel unchanged, and only "NRI" also sends a configuration command.
            Select Case Strings.Left(FiscalGlobals.NoModel, 3)
                Case "FAC"
                    FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(330449)
                Case "NDB"
                    FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(330466)
                Case "NDC"
                    FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(330481)
                Case "NRI"
                    FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(330496)
                    Serial = PrinterApi.Configurar(CStr(300))
                    SharedServices.TextLogger.TXTLogJson(String.Format(EmbeddedStrings.ReadString(330511), Serial))
                Case "FIS"
                    FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(330548)
                Case "TOT"
                    FiscalGlobals.PrinterModel = EmbeddedStrings.ReadString(330563)
            End Select

            Return FiscalGlobals.NoModel
        Catch ex As Exception
            Return EmbeddedStrings.ReadString(313678)
        End Try
    End Function

    ''' <summary>
    ''' Returns the fourth comma-separated field of the Consultar reply read after ObtenerSerial.
    ''' </summary>
    Public Shared Function getId() As String
        Dim Resp As String = ""

        Serial = PrinterApi.ObtenerSerial
        Dim Str = PrinterApi.Consultar.Split(","c)

        Resp = Str(3)

        Return Resp

    End Function

    ''' <summary>
    ''' Requests status and parses the reply. A reply with more than one field takes the fourth as
    ''' the status code; a single field containing NAK becomes Mensaje319; anything else leaves the
    ''' code empty. Code "000" also takes the tenth field as RespuestaNumero, NAK sets it to "NAK",
    ''' and other codes keep nodef10. Unknown codes get an empty description.
    ''' </summary>
    Public Shared Function getEstadoImpresora() As cEstadoImpresora
        Dim EstadoDescripcion = ""
        Dim EstadoNumero = ""
        Dim RespuestaNumero = resMensajes.nodef10

        ' Waits 300 ms before querying, since this is called right before document commands and
        ' from the number helpers.
        Threading.Thread.Sleep(300)

        Serial = PrinterApi.EstadoImpresora(ValCnf.Consultar)

        Dim Str = PrinterApi.Consultar.Split(","c)
        If Str.Length > 1 Then
            EstadoNumero = Str(3)
        Else
            If Str(0).Contains("NAK") Then
                EstadoNumero = resMensajes.Mensaje319
            End If
        End If

        Select Case EstadoNumero

            Case "000"
                EstadoDescripcion = resMensajes.Mensaje191
                RespuestaNumero = Str(9)
            Case "001"
                EstadoDescripcion = resMensajes.Mensaje445
            Case "002"
                EstadoDescripcion = resMensajes.Mensaje446
            Case "003"
                EstadoDescripcion = resMensajes.Mensaje447
            Case "004"
                EstadoDescripcion = resMensajes.Mensaje448
            Case "005"
                EstadoDescripcion = resMensajes.Mensaje449
            Case "100"
                EstadoDescripcion = resMensajes.Mensaje450
            Case "102"
                EstadoDescripcion = resMensajes.Mensaje451
            Case "103"
                EstadoDescripcion = resMensajes.mensaje36
            Case "104"
                EstadoDescripcion = resMensajes.Mensaje37
            Case "200"
                EstadoDescripcion = EmbeddedStrings.ReadString(318185)
            Case "202"
                EstadoDescripcion = EmbeddedStrings.ReadString(318405)
            Case resMensajes.Mensaje319
                EstadoDescripcion = resMensajes.Mensaje452
                RespuestaNumero = "NAK"
        End Select

        Dim r = New cEstadoImpresora

        With r
            .EstadoNumero = EstadoNumero
            .EstadoDescripcion = EstadoDescripcion
            .RespuestaNumero = RespuestaNumero
        End With

        SharedServices.TextLogger.TXTLogJson(String.Format(resMensajes.Mensaje44, r.EstadoNumero, r.RespuestaNumero))

        Return r
    End Function

    ''' <summary>
    ''' Uses the tenth status field, which is only set for status "000", and pads it to eight
    ''' digits: "123" becomes "00000123".
    ''' </summary>
    Public Shared Function GetUltFact() As String
        Dim Resp As String = ""

        Resp = getEstadoImpresora.RespuestaNumero

        Return Resp.ToString.PadLeft(8, "0"c)
    End Function

    ''' <summary>
    ''' Queries a status variant. When the reply has exactly eight fields, it returns the eighth
    ''' padded to eight digits. A bare NAK gives "NAK", and any other reply keeps the Mensaje53
    ''' default.
    ''' </summary>
    Public Shared Function GetUltNC() As String
        Dim Resp As String = resMensajes.Mensaje53

        Serial = PrinterApi.EstadoImpresora(EmbeddedStrings.ReadString(127140))
        Dim Str = PrinterApi.Consultar.Split(","c)

        If Str.Length = 8 Then
            Resp = Str(7).ToString.PadLeft(8, "0"c)
        Else
            If Str(0).Contains("NAK") Then
                Resp = "NAK"
            End If
        End If

        Return Resp

    End Function

    Public Shared Sub ReportX()

        Serial = PrinterApi.ImprimirReporteX()

    End Sub

    Public Shared Sub ReportZ()

        Serial = PrinterApi.ImprimirReporteZ

    End Sub

    ''' <summary>
    ''' Returns the next Z number: the twelfth field plus one when the reply has exactly twelve
    ''' fields, so 45 gives 46. Any other field count gives 1.
    ''' </summary>
    Public Shared Function GetZNumber() As Integer
        Serial = PrinterApi.EstadoImpresora(ValCnf.Consultar)
        Dim Str = PrinterApi.Consultar.Split(","c)

        Return If(Str.Length = 12, Str(11), 0) + 1
    End Function

    ''' <summary>
    ''' Prints a non-fiscal slip. Its comment lines are sent between ComandoNoFiscalIniciar and
    ''' ComandoNoFiscalCerrar.
    ''' </summary>
    Public Shared Sub NoFiscalIF()

        Serial = PrinterApi.ComandoNoFiscalIniciar()
        Serial = PrinterApi.ComentarioNoFiscal(resMensajes.Mensaje147)
        Serial = PrinterApi.ComentarioNoFiscal(String.Format(resMensajes.Mensaje164, resMensajes.Mensaje369))
        Serial = PrinterApi.ComentarioNoFiscal(EmbeddedStrings.ReadString(319462))
        Serial = PrinterApi.ComentarioNoFiscal(EmbeddedStrings.ReadString(319497))
        Serial = PrinterApi.ComandoNoFiscalCerrar()

    End Sub

    ''' <summary>
    ''' Cancels any open document, waits two seconds for the printer, then stores
    ''' ObtenerUltimaRespuesta in Serial.
    ''' </summary>
    Public Shared Sub Reset()

        Serial = PrinterApi.Cancelar(resMensajes.Mensaje499, resMensajes.Mensaje500)
        Threading.Thread.Sleep(2000)
        Serial = PrinterApi.ObtenerUltimaRespuesta

    End Sub

End Class
