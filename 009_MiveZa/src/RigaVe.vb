' Drives a fiscal printer through PnpPrinterNative. Each native call returns a status string,
' which is kept in the shared gHandle and compared with Util.ack, and detailed replies are read
' back as comma-separated fields from PFultimo. PrintDocFiscal is the main path: it checks the
' printer status, then opens the document (AbFis), prints the lines (Det) and closes it (Ci),
' running each step only when the previous one succeeded. Status lines from those three steps go
' into the shared reply list, which is returned when printing fails. GetSerial is the method here
' that sets FiscalGlobals.NoModel, which AbFis reads for credit notes.
Imports System.Threading
Imports App
Imports TalteRex.Extensiones.Extensiones
Imports CydeTra
Imports CydeTra.cError
Imports CydeTra.Genericas

Public Class RigaVe
    ''' <summary>
    ''' Result of the most recent native call. Later calls overwrite it, so a check against Util.ack
    ''' only reflects the call made just before it.
    ''' </summary>
    Private Shared gHandle$
    ''' <summary>
    ''' Shared across calls. AbFis, Det and Ci add a line for each document step, and the whole list
    ''' goes into the failure response built by PrintDocFiscal.
    ''' </summary>
    Private Shared reply As New List(Of String)
    Public Shared Function OpenP(oConfig As cConfig) As String
        Dim errmsg = ""
        ' The port name is turned into its number by removing "COM", so "COM3" gives 3. A name
        ' that is not a number after that removal makes CInt throw.
        Dim Puerto = CInt(oConfig.Puerto.ToString.Replace("COM", ""))
        gHandle = PnpPrinterNative.PFabrepuerto(Puerto)
        errmsg = gHandle
        SharedServices.TextLogger.TXTLogJson($"Abriendo puerto {errmsg}")
        Return errmsg
    End Function
    Public Shared Sub CloseP()
        gHandle = PnpPrinterNative.PFcierrapuerto()
    End Sub
    Public Shared Function GetSerial() As String
        Try

            Dim datoId As String = ""
            ' PFSerial asks for the serial data. The reply is then read through PFultimo and split
            ' on commas.
            gHandle = PnpPrinterNative.PFSerial()
            Dim PtoVenta As String() = PnpPrinterNative.PFultimo().Split(",")
            ' Field 2 holds the printer serial, with "MZ" rewritten to "FICMZ". It is stored
            ' globally because AbFis uses it as the serial for credit notes that have a "NUEVO"
            ' reference.
            FiscalGlobals.NoModel = PtoVenta(2).Replace("MZ", "FICMZ")
            Return FiscalGlobals.NoModel
        Catch ex As Exception
            SharedServices.TextLogger.TXTLogJson($"Error GetSerial GetEnquiry() {gHandle}")
        End Try

        Return "No Disponible"
    End Function
    Public Shared Function getId() As String
        Dim datoId As String = ""
        gHandle = PnpPrinterNative.PFSerial()
        Dim PtoVenta As Object() = PnpPrinterNative.PFultimo().Split(",")
        ' Field 3 of the same serial reply is returned. Nothing catches errors here, so a shorter
        ' reply throws.
        datoId = PtoVenta(3)
        Return datoId
    End Function
    Public Shared Function getEstadoImpresora() As cEstadoImpresora
        Dim EstadoDescripcion As String = ""
        Dim EstadoNumero As String = ""
        Dim RespuestaNumero As String = "00000000"
        ' The printer is given 300 ms before the status query "S" is sent.
        Thread.Sleep(300)
        gHandle = PnpPrinterNative.PFestatus("S")
        Dim PtoVenta = PnpPrinterNative.PFultimo().Split(",")
        ' A normal reply has several fields, and its status code is field 3. A single field is
        ' checked for the "NO RESPONDE" text. Otherwise EstadoNumero stays empty, which matches no
        ' case below.
        If PtoVenta.Length > 1 Then
            EstadoNumero = PtoVenta(3)
        Else
            If PtoVenta(0).Contains("NO RESPONDE") Then
                EstadoNumero = "NO RESPONDE"
            End If
        End If
        ' An unlisted code leaves the description empty and RespuestaNumero as "00000000".
        Select Case EstadoNumero
            Case "80000" : EstadoDescripcion = "ACTIVA"
                ' Only the "80000" (active) state reads field 9, which GetUltFact uses as the last
                ' invoice number.
                RespuestaNumero = PtoVenta(9)
            Case "80004" : EstadoDescripcion = "FISCAL ABIERTA"
            Case "8000A" : EstadoDescripcion = "ACTIVA CMF"
            Case "80020" : EstadoDescripcion = "ACTIVA RPL"
            Case "80400" : EstadoDescripcion = "SIN PAPEL"
            Case "84000" : EstadoDescripcion = "ERROR IMPRESORA"
            Case "88000" : EstadoDescripcion = "ERR-EXEC(82) ESPERANDO CMD Z"
            Case "88400" : EstadoDescripcion = "ERROR SIN PAPEL"
            Case "90000" : EstadoDescripcion = "NO FISCAL"
            Case "91000" : EstadoDescripcion = "CERRADA"
            Case "92000" : EstadoDescripcion = "ERR-EXEC(82) ESPERANDO CMD X O Z"
            Case "NO RESPONDE" : EstadoDescripcion = "RESPUESTA-NO RESPONDE"
                RespuestaNumero = "NO RESPONDE"
        End Select
        Dim cEstadoImpresora As New cEstadoImpresora
        With cEstadoImpresora
            .EstadoNumero = EstadoNumero
            .EstadoDescripcion = EstadoDescripcion
            .RespuestaNumero = RespuestaNumero
        End With
        SharedServices.TextLogger.TXTLogJson($"Estado de impresora es {cEstadoImpresora.EstadoNumero} {cEstadoImpresora.RespuestaNumero}")
        Return cEstadoImpresora
    End Function
    Public Shared Function GetUltFact() As String
        Dim UltFact As String = ""
        UltFact = getEstadoImpresora().RespuestaNumero
        ' Pads to eight digits, so "123" becomes "00000123". "NO RESPONDE" is already longer than
        ' eight characters and is returned unchanged.
        Return UltFact.ToString.PadLeft(8, "0")
    End Function
    Public Shared Function GetUltNC() As String
        Dim UltNC As String = "00000000"
        ' The "R" status query is used to read the credit-note counter.
        gHandle = PnpPrinterNative.PFestatus("R")
        Dim Seriales = PnpPrinterNative.PFultimo().Split(",")
        ' Only a reply of exactly eight fields is accepted, and its last field is the number. Any
        ' other length keeps "00000000" unless the reply says "NO RESPONDE".
        If Seriales.Length = 8 Then
            UltNC = Seriales(7).ToString.PadLeft(8, "0")
        Else
            If Seriales(0).Contains("NO RESPONDE") Then
                UltNC = "NO RESPONDE"
            End If
        End If
        Return UltNC
    End Function
    Public Shared Sub RptXIF()
        gHandle = PnpPrinterNative.PFrepx()
    End Sub
    Public Shared Sub RptZIF()
        gHandle = PnpPrinterNative.PFrepz()
    End Sub
    Public Shared Function getNroZ() As Integer
        gHandle = PnpPrinterNative.PFestatus("S")
        Dim cadena As String() = PnpPrinterNative.PFultimo().Split(",")
        ' With exactly twelve fields, field 11 is the last Z report number and one is added for
        ' the next one, so "41" gives 42. Any other reply length gives 1.
        Return If(cadena.Length = 12, cadena(11), 0) + 1
    End Function
    Public Shared Sub NoFiscalIF()
        ' Prints a fixed non-fiscal document: open, four text lines, close.
        gHandle = PnpPrinterNative.PFAbreNF()
        gHandle = PnpPrinterNative.PFLineaNF("Subiendo precios...")
        gHandle = PnpPrinterNative.PFLineaNF($"PRODUCTO {"PRECIO"}")
        gHandle = PnpPrinterNative.PFLineaNF("HAMBURGUESA")
        gHandle = PnpPrinterNative.PFLineaNF("HOT DOG")
        gHandle = PnpPrinterNative.PFCierraNF()
    End Sub
    Public Shared Sub Reset()
        ' Any open document is cancelled before the printer is reset.
        gHandle = PnpPrinterNative.PFCancelaDoc("LF", " ")
        gHandle = PnpPrinterNative.PFreset()
    End Sub
    Public Shared Function PrintDocFiscal(oTF As cCydeTra) As cRespProv
        ' Inactive print options are removed from the shared config in place, so AbFis, Det and Ci
        ' only ever see active entries.
        oTF.oConfig.LImp = oTF.oConfig.LImp.Where(Function(i) CBool(i.act)).ToList
        Dim oRespLocal As New cRespProv()
        Dim oRIt As cRespItem = cRespItem.ctr("", 0)
        Dim Procesado As Boolean = False
        Dim EI As cEstadoImpresora = getEstadoImpresora()
        ' Printing continues only when the printer is active ("80000") or reports "NO RESPONDE".
        ' Any other state returns an empty response without sending anything.
        Select Case EI.EstadoNumero
            Case "80000", "NO RESPONDE"
            Case Else
                Return cRespProv.ctr()
        End Select
        oRespLocal = AbFis(oTF)
        If oRespLocal.Apertura Then oRIt = Det(oTF)
        If oRIt.Procesado Then Procesado = Ci(oTF)
        If oRespLocal.Apertura And oRIt.Procesado And Procesado Then
            ' The document number is read back from the printer after closing. The query depends
            ' on the document type (see getNro).
            oRespLocal.Numero = getNro(oTF.oTransERP)
            oRespLocal.NumeroZ = $"{getNroZ()}"
            Return oRespLocal
        Else
            ' On failure the three step results, the failing item and the accumulated reply log
            ' are returned together.
            Return cRespProv.ctr(oRespLocal.Apertura, oRIt.Procesado, Procesado, oRIt, reply)
        End If
    End Function
    Private Shared Function AbFis(oTF As cCydeTra) As cRespProv
        With oTF.oTransERP
            Dim LI = oTF.oConfig.LImp.Where(Function(i) CBool(i.id = "IMPRX" And i.act)).ToList
            ' Whichever of the extended client description or the transaction description is
            ' longer is used as the customer name.
            Dim Cliente = If(.oClient.DescripExt.Length > .Descrip.Length, .oClient.DescripExt, .Descrip)
            Select Case .TipoFac
                Case "0"
                    ' TipoFac "0" opens an invoice. The name is cut to 35 characters and the ID to
                    ' 12.
                    gHandle = PnpPrinterNative.PFabrefiscal(Left(Cliente, 35), Left(.oClient.ID3, 12))
                    reply.Add($"AbFis Case 0 {gHandle}")
                Case "1"
                    Dim NumFact = ""
                    Dim SerialP = ""
                    Dim FechaDoc = Date.MinValue
                    If .oReferencia IsNot Nothing Then
                        ' A "NUEVO" reference uses number "1", the printer serial from GetSerial
                        ' and the current date. Without a reference the number and serial stay
                        ' empty and the date is Date.MinValue.
                        NumFact = If(.oReferencia.NumeroF = "NUEVO", "1", .oReferencia.NumeroF)
                        SerialP = If(.oReferencia.NumeroF = "NUEVO", FiscalGlobals.NoModel, .oReferencia.NumeroP)
                        FechaDoc = If(.oReferencia.NumeroF = "NUEVO", Now, .oReferencia.Fecha)
                    End If

                    gHandle = PnpPrinterNative.PFDevolucion(Left(Cliente, 35), Left(.oClient.ID3, 12), NumFact, SerialP, FechaDoc.stFecha, FechaDoc.ToString("yyyy-MM-dd"))
                    reply.Add($"AbFis Case 1 {gHandle}")
            End Select
            ' Any other TipoFac sends nothing, so this check sees whatever the previous native
            ' call left in gHandle.
            If gHandle = Util.ack Then
                Return cRespProv.ctr($"{0}", FiscalGlobals.NoModel, "")
            Else
                Return cRespProv.ctr()
            End If
        End With
    End Function
    Private Shared Function Det(oTF As cCydeTra) As cRespItem
        With oTF.oTransERP
            Dim oRespLocal As New cRespItem
            ' Maximum length of the item description passed to PFrenglon.
            Dim intLim = 40
            Dim lstDetalleImprimir = FiscalCatalog.getLImpDetalle()
            ' Keeps the active options listed in the detail catalog. Their order sets the order in
            ' which extra lines are printed.
            Dim LI = oTF.oConfig.LImp.Where(Function(i) lstDetalleImprimir.Contains(i.id)).ToList

            For Each oDet In .lItemsTrans
                Thread.Sleep(250)
                Dim L As New List(Of String)
                L.Add(oDet.Descrip1)
                Dim strDesc As String
                Dim strExento As String
                ' Some options print a text line at once before the item. IMPREFE3 and IMPREFE4
                ' instead append the second and third descriptions to L.
                For Each item In LI
                    Select Case item.id
                        Case "IMPREFE1"
                            If oDet.CodItem.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(oDet.CodItem)

                        Case "IMPREFE"
                            If oDet.Refere.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(oDet.Refere)
                        Case "IMPREFE2"
                            If oDet.MecaCod.Length > 0 Then
                                gHandle = PnpPrinterNative.PFTfiscal($"{oDet.MecaCod} {oDet.MecaDescrip}")
                            End If
                        Case "IMPREF2"
                            If oDet.Unidad.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal($"Unidad: {oDet.Unidad}")
                        Case "IMPREFE3"
                            If oDet.Descrip2.Length > 0 Then L.Add(oDet.Descrip2)
                        Case "IMPREFE4"
                            If oDet.Descrip3.Length > 0 Then L.Add(oDet.Descrip3)
                    End Select
                Next
                strDesc = L.First
                ' Every entry except the last is printed as a plain text line, and the last
                ' becomes the item description. For L = [D1, D2, D3], D1 and D2 are printed as
                ' text and D3 is the item name.
                If L.Count > 1 Then
                    For x = 0 To L.Count - 2
                        gHandle = PnpPrinterNative.PFTfiscal(String.Format("{0}", L(x)))
                    Next
                    strDesc = L.Last
                End If
                strExento = " "
                Select Case oDet.EsExento
                    ' Taxed items send the rate times 100 as four digits, so 16 becomes "1600" and
                    ' 8.5 becomes "0850". Code 2 sends "E", and every other code sends a blank.
                    Case 0 : strExento = CInt(oDet.MtoTax * 100).ToString.PadLeft(4, "0")
                    Case 1 : strExento = " "
                    Case 2 : strExento = "E"
                    Case Else : strExento = " "
                End Select
                gHandle = PnpPrinterNative.PFrenglon(Left(strDesc, intLim), oDet.Cantidad.ToString("0.00"), stDO(oDet.Precio), strExento)
                reply.Add($"Det Cantidad {oDet.NroLinea} {gHandle}")
                ' Only the PFrenglon result is checked, because the text-line results are
                ' overwritten. On a rejected line the item code and line number are recorded, the
                ' document is cancelled and the loop stops.
                If gHandle <> Util.ack Then
                    oRespLocal = cRespItem.ctr(oDet.CodItem, oDet.NroLinea)
                    gHandle = PnpPrinterNative.PFCancelaDoc("LF", " ")
                    Exit For
                Else
                    oRespLocal = cRespItem.ctr()
                End If
            Next
            Return oRespLocal
        End With
    End Function
    Private Shared Function Ci(oTF As cCydeTra) As Boolean
        With oTF.oTransERP
            Dim gStatus = ""

            Dim Cliente = If(.oClient.DescripExt.Length > .Descrip.Length, .oClient.DescripExt, .Descrip)

            Dim lstClienteImprimir = FiscalCatalog.getLImpCierre()
            Dim LI = oTF.oConfig.LImp.Where(Function(i) lstClienteImprimir.Contains(i.id)).ToList
            Dim Text = ""
            Thread.Sleep(250)
            ' The receipt must first be taken to subtotal. If the printer rejects this, the else
            ' branch cancels the document and reports failure.
            gStatus = PnpPrinterNative.PFparcial()
            reply.Add($"CI dt.EndFiscalReceipt {gStatus}")
            If gStatus = Util.ack Then
                Dim impRif As Boolean
                Dim LimpDir1Dir2 As Boolean
                For Each item In LI
                    Select Case item.id
                        Case "IMPRRIF" : impRif = True
                        Case "IMPRDIR1" : LimpDir1Dir2 = True
                    End Select
                Next
                If impRif Then gHandle = PnpPrinterNative.PFTfiscal("RIF " & .CodClie)
                gHandle = PnpPrinterNative.PFTfiscal("CLI " & Cliente)
                gHandle = PnpPrinterNative.PFTfiscal(.Direc1)
                ' The second address line is printed only when it is longer than one character and
                ' IMPRDIR1 is active.
                If .Direc2.Length > 1 And LimpDir1Dir2 Then gHandle = PnpPrinterNative.PFTfiscal(.Direc2)
                gHandle = PnpPrinterNative.PFTfiscal("TEL " & .Telef)
                gHandle = PnpPrinterNative.PFTfiscal("CFis " & .NumeroD)

                Dim Forpag As String = "CONTADO"
                ' Credit sales print "CREDITO" with no method list. Cash sales append each method
                ' with a positive amount, so cash plus card gives "CONTADO Efectivo Tarjeta".
                If .Credito > 0 Then
                    Forpag = "CREDITO"
                Else
                    Text = If(.CancelE > 0, "Efectivo", "")
                    Text += If(.CancelT > 0, " Tarjeta", "")
                    Text += If(.CancelC > 0, " Cheque", "")
                End If
                gHandle = PnpPrinterNative.PFTfiscal($"{Forpag} {Text}")


                ' Footer options are printed in their configured order. Empty notes and order
                ' numbers are skipped.
                For Each item In LI
                    Select Case item.id
                        Case "IMPCAJA1"
                            If .Notas1.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas1 & " ")
                        Case "IMPCAJA2"
                            If .Notas2.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas2 & " ")
                        Case "IMPCAJA3"
                            If .Notas3.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas3 & " ")
                        Case "IMPCAJA4"
                            If .Notas4.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas4 & " ")
                        Case "IMPCAJA5"
                            If .Notas5.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas5 & " ")
                        Case "IMPCAJA6"
                            If .Notas6.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas6 & " ")
                        Case "IMPCAJA7"
                            If .Notas7.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas7 & " ")
                        Case "IMPCAJA8"
                            If .Notas8.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas8 & " ")
                        Case "IMPCAJA9"
                            If .Notas9.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas9 & " ")
                        Case "IMPCAJA0"
                            If .Notas10.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.Notas10 & " ")
                        Case "IMPOC"
                            If .OrdenC.Length > 0 Then gHandle = PnpPrinterNative.PFTfiscal(.OrdenC & " ")
                        Case "IMPCAMB1"
                            gHandle = PnpPrinterNative.PFTfiscal($"MONEDA REFERENCIA: {.MtoTotal / FiscalGlobals.MaxAmount}")
                        Case "IMPCAMB2"
                            gHandle = PnpPrinterNative.PFTfiscal($"MONEDA REFERENCIA: {.MtoTotal * FiscalGlobals.MaxAmount}")
                        Case "IMPFACT"
                            ' Printed only for factors above 1. For example, a total of 500 with
                            ' factor 25 prints "EquivRef: 20 Fact: 25".
                            If .Factor > 1 Then
                                gHandle = PnpPrinterNative.PFTfiscal($"EquivRef: {.MtoTotal / .Factor} Fact: {.Factor}")
                            End If
                        Case "IMPRCOD"
                            gHandle = PnpPrinterNative.PFTfiscal($"Caj: {.CodUsua} Vend: {.CodVend}")
                    End Select
                Next


                Thread.Sleep(100)
                gHandle = PnpPrinterNative.PFtotal()
                reply.Add($"CF dt.CloseFiscalReceipt {gHandle}")
                ' PFtotal closes the receipt, and only its result decides the outcome, since the
                ' footer line results are not checked.
                Return gHandle = Util.ack
            Else
                gHandle = PnpPrinterNative.PFCancelaDoc("LF", " ")
                reply.Add($"CF dt.CloseFiscalReceipt {gHandle}")
                Return False
            End If
        End With
    End Function
    Private Shared Function getNro(oTransERP As cTransERP) As String
        ' Invoices ("0") read the last invoice number from the "S" status, and every other type
        ' reads the credit-note number from the "R" status.
        Return If(oTransERP.TipoFac = "0", GetUltFact(), GetUltNC())
    End Function
End Class
