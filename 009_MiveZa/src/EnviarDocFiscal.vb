''' <summary>
''' Routes a fiscal transaction held in a CydeTra.cCydeTra to the handler chosen by its
''' configuration's CodFabricante, with one entry point per country; each returns a
''' CydeTra.cRespProv, and a default-constructed one when no code matches. The Costa Rica and
''' Colombia paths first check client and reference data or reserve a document number, writing the
''' results into the shared oTransERP that later handlers read. SendVenezuelaTransaction passes some
''' codes to VENNIF, which dispatches again on the same CodFabricante. EnvioRepresentacionGrafica
''' runs for Colombia only, rendering the invoice PDF and sending it as an attachment, and the
''' eMision branch reads XML bytes that an earlier send left in oTF.oRespProv.
''' </summary>
Public Class EnviarDocFiscal
    'Enviar Documento Fiscal a MTF/Zeus/Alegra/FacElectronica
    Public Shared Function PrepareCostaRicaTransaction(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        'CostaRica
        Dim oTransERP As CydeTra.cTransERP = oTF.oTransERP
        Dim oConfig As CydeTra.cConfig = oTF.oConfig

        ' ServicePointManager is process-wide, so every later HTTP connection in the process, not
        ' only this one, is limited to TLS 1.1 or 1.2.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
        Dim oRespProvCR As New CydeTra.cRespProv
        oRespProvCR.ProveedorRespuesta = oTransERP.ProveedorRespuesta

        ' Stays True only when the client is acceptable and no reference problem is found; it
        ' gates the correlative step below.
        Dim bValidar1 As Boolean = False
        ' Personas and foreigners pass directly, while any other client type must carry a Clase of
        ' 01 to 04, which is copied into ClienteCodigoTipo; any other Clase, for example "05", is
        ' returned as an error naming that class.
        Select Case oTransERP.oClient.TipoCli
            Case CydeTra.cTransERP.TIPOCLI.PERSONA, CydeTra.cTransERP.TIPOCLI.EXTRANJERO
                bValidar1 = True
            Case Else
                Select Case oTransERP.oClient.Clase
                    Case "01",
                         "02",
                         "03",
                         "04"
                        oTransERP.oAdicionalesCR.ClienteCodigoTipo = oTransERP.oClient.Clase
                        bValidar1 = True
                    Case Else
                        oRespProvCR.EsError = True
                        oRespProvCR.WSRespuesta = $"No se puede reportar el cliente: {oTransERP.oClient.Clase}"
                End Select
        End Select
        If oTransERP.TipoFac = "FE" And oTransERP.oReferencia IsNot Nothing Then 'NC
            ' A valid reference key is 50 characters long: if ProveedorRespuesta is not 50 long
            ' but Notas10 is, Notas10 becomes the key. For example, a length of 0 and a length of
            ' 50 swap the Notas10 value in.
            oTransERP.oReferencia.ProveedorRespuesta = If(oTransERP.oReferencia?.ProveedorRespuesta.Length = 50 = False And oTransERP.oReferencia?.Notas10.Length = 50 = True, oTransERP.oReferencia?.Notas10, oTransERP.oReferencia?.ProveedorRespuesta)
        End If

        ' With no reference, the null-propagating comparison yields Nothing, which If treats as
        ' false, so only an FE document whose reference key is not 50 characters is rejected, and
        ' this overrides a client that passed above.
        If oTransERP.oReferencia?.ProveedorRespuesta.Length = 50 = False And oTransERP.TipoFac = "FE" = True Then
            oRespProvCR.EsError = True
            oRespProvCR.WSRespuesta = "Error => Existe una Referencia de una Clave de Acceso en una NC"
            bValidar1 = False
        End If

        If bValidar1 Then
            ' A number is reserved only for an FA invoice whose NroCtrol is still empty, and only
            ' when correlativoSA is off; if the reservation reports an error, NroCtrol stays
            ' empty.
            If oConfig.oFactElec.correlativoSA = False And oTransERP.TipoFac = "FA" And oTransERP.NroCtrol = "" Then
                oTransERP.oCorrelativos = SpoolerQueries.getSACORRELSIS(oTF)
                Dim oRespTran As TalteRex.cRespTran
                oRespTran = CostaRicaDataAccess.putCorrelativoFacturaElectronica(oTF)
                If oRespTran.EsError = False Then
                    oTransERP.NroCtrol = oRespTran.NUMEROD
                End If
            End If
            ' Every CodFabricante reaches Case Else, so a validated transaction always returns a
            ' fresh cRespProv, dropping the ProveedorRespuesta copied earlier.
            Select Case oConfig.CodFabricante
                Case Else
                    oRespProvCR = New CydeTra.cRespProv
            End Select
        End If
        Return oRespProvCR
    End Function
    ''' <summary>
    ''' Codes with no matching case fall through to a default-constructed cRespProv.
    ''' </summary>
    Public Shared Function VENNIF(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        Select Case oConfig.CodFabricante
            Case ""
                Return GarreTec.TFVeImpD.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                Return GarreTec.Solrilin.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                ' Reports success immediately, with nothing pending and an empty printer name,
                ' without contacting any service.
                Return New CydeTra.cRespProv With {.EsError = False, .EnEspera = False, .Impresora = ""}

            Case Else
        End Select
        Return New CydeTra.cRespProv
    End Function
    ''' <summary>
    ''' Printer codes go to local print routines, and the CYTAVIA-PAN codes go to an
    ''' electronic-invoice sender; anything else returns a default response.
    ''' </summary>
    Public Shared Function SendPanamaTransaction(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        'Panama
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        Select Case oConfig.CodFabricante
            Case "TU"
                Return FiscalPrinterService.PrintDocFiscal(oTF)

            ' This case value is read at run time from the embedded string table rather than
            ' written as a literal.
            Case App.EmbeddedStrings.ReadString(210813)
                Return BematechVE.PrintDocFiscal(oTF)

            Case "DF"
                Return DfiscalPrinter.PrintDocFiscal(oTF)

            Case "CYTAVIA-PAN",
                 "CYTAVIA-PAN-CTE"
                Return PellaRa.HKAFEL.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                Return PellaRa.Torrinia.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                Return PellaRa.QuanoTro.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                Return PellaRa.DigiFact.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                Return PellaRa.FacturaFacil.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                Return PellaRa.SYRERA.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case Else
        End Select
        Return New CydeTra.cRespProv
    End Function
    ''' <summary>
    ''' "TP" prints through the printer bridge; other codes either send electronically or return a
    ''' default response.
    ''' </summary>
    Public Shared Function DOM(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        Select Case oConfig.CodFabricante
            Case "TP"
                Return App.PrinterBridge.PrintInvoice(oTF)

            Case ""
                Return TelteVan.CyneNex.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case Else
        End Select
        Return New CydeTra.cRespProv
    End Function
    Public Shared Function COL(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        Dim oTransERP As CydeTra.cTransERP = oTF.oTransERP
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        Dim oRespProvCOL As New CydeTra.cRespProv
        Dim oRespTran As TalteRex.cRespTran

        'Colombia
        If oConfig.oFactElec.correlativoSA = False Then
            oTransERP.oCorrelativos = SpoolerQueries.getSACORRELSIS(oTF)
            ' A new number is requested only while NumeroD is still a bare number that lacks the
            ' branch prefix ValueStr and has no Hacienda reply. For example, with ValueStr "FE",
            ' the value "1234" is renumbered, while "FE1234" is left alone.
            If oTransERP.NumeroD.Contains(oTransERP.oCorrelativos.ValueStr) = False AndAlso
                    oTransERP.HaciendaRespuesta.Length = 0 AndAlso
                    IsNumeric(oTransERP.NumeroD) = True Then
                oRespTran = ADCOL.putCorrelativoFacturaElectronica(oTransERP)
                ' "Error32" marks the case where no correlatives exist, and the transaction is
                ' returned as an error without being sent.
                If oRespTran.NUMEROD <> "Error32" Then
                    oTransERP.NumeroD = oRespTran.NUMEROD
                Else
                    ' The message joins ValueStr and ValueInt, so prefix "FE" with branch 2 reads
                    ' "FE2".
                    oRespProvCOL.WSRespuesta = $"No hay Correlativos en la Empresa para el Cod Sucursal: {oTransERP.oCorrelativos.ValueStr}{oTransERP.oCorrelativos.ValueInt.ToString}"
                    oRespProvCOL.EsError = True
                    Return oRespProvCOL
                End If
            End If
        End If
        ' Runs only after any numbering above, so each provider sends the final NumeroD.
        Select Case oConfig.CodFabricante

            Case "COL-CYTAVIA"
                oRespProvCOL = JalviMex.CytaviaProvider.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case "COL-eMision"
                oRespProvCOL = JalviMex.eMision.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case ""
                oRespProvCOL = JalviMex.Propio.Envio.putTransaccion(App.FiscalGlobals.ErrorMessage, oTF)

            Case "COL-MISF"
                oRespProvCOL = misFact.putTransaccion(oTF)

            Case ""
                oRespProvCOL = DispCol.putTransaccion(oTF)

            Case Else
                oRespProvCOL = New CydeTra.cRespProv
        End Select
        Return oRespProvCOL

    End Function
    Public Shared Sub EnvioRepresentacionGrafica(oTF As CydeTra.cCydeTra)

        Dim oTransERP As CydeTra.cTransERP = oTF.oTransERP
        Dim oConfig As CydeTra.cConfig = oTF.oConfig

        ' Only Colombia produces and forwards the PDF; every other country just logs the
        ' manufacturer code and returns.
        Select Case oConfig.CodPais
            Case "COL"
            Case Else
                App.SharedServices.TextLogger.TXTLogJson($"PDF ReEnviarRGP: {oConfig.CodFabricante}")
                Exit Sub
        End Select

        ' Any TipoFac other than "FA" is named as a credit note; for example, FA number 1001 gives
        ' Factura1001.pdf in the application's startup folder.
        Dim sFactura As String = If(oTransERP.TipoFac = "FA", "Factura", "NotaCreditoD")
        Dim sNomArch As String = $"{sFactura}{oTransERP.NumeroD}.pdf"
        Dim sCodInst As String = oConfig.CodFabricante
        Dim sRutaFileEntradaPDF As String = $"{System.Windows.Forms.Application.StartupPath}\{sNomArch}"

        App.SharedServices.TextLogger.TXTLogJson($"PDF Solicitar {Now()}")
        ' The report must be written to this path first, because each provider branch below reads
        ' the PDF back from disk.
        App.ReportPrinter.PrintReport(oTF, $"{sRutaFileEntradaPDF}")
        App.SharedServices.TextLogger.TXTLogJson($"PDF Descargar {Now()}")

        Dim sRutaRespRGP As String = ""
        App.SharedServices.TextLogger.TXTLogJson($"PDF ReEnviarRGP: {oTransERP.oClient.Email} | ruta: {sRutaFileEntradaPDF} | CodInst: {sCodInst}")
        Select Case sCodInst
            Case "COL-CYTAVIA"
                Dim oXMLBase64Bytes As Byte()
                oXMLBase64Bytes = Archivos.toByte($"{sRutaFileEntradaPDF}")
                sRutaRespRGP = JalviMex.CytaviaProvider.Envio.EnviarArchivosAdjuntos(oTF, $"{sRutaFileEntradaPDF}", oXMLBase64Bytes)

            Case "COL-eMision"
                Dim bArch As Boolean
                ' Writes the XML from the earlier provider response next to the PDF and zips both
                ' at level 9, yet only the PDF bytes are passed to the sender.
                Dim sRutaFileXML As String = IO.Path.ChangeExtension(sRutaFileEntradaPDF, ".xml")
                bArch = Archivos.toFiles(sRutaFileXML, oTF.oRespProv.XMLBase64Bytes)
                Dim oListaArch = New List(Of String)
                oListaArch.Add($"{sRutaFileEntradaPDF}")
                oListaArch.Add(sRutaFileXML)
                Dim bComp As Boolean
                bComp = Archivos.Comprimir(oListaArch, IO.Path.ChangeExtension(sRutaFileEntradaPDF, ".zip"), 9)
                Dim oArchivoPDF As Byte() = Archivos.toByte($"{sRutaFileEntradaPDF}")
                sRutaRespRGP = JalviMex.eMision.Envio.EnviarArchivosAdjuntos(oTF, oArchivoPDF)
            Case "COL-MISF"
                sRutaRespRGP = misFact.EnviarArchivosAdjuntos(oTF, sRutaFileEntradaPDF)
        End Select
        ' Codes without a branch leave the reply empty, so only an empty reply is logged.
        App.SharedServices.TextLogger.TXTLogJson($"PDF ReEnviarRGP: {sRutaRespRGP}")
        App.SharedServices.TextLogger.TXTLogJson($"PDF ReEnviarRGP Fin: {Now()}")
    End Sub
    Public Shared Function SendVenezuelaTransaction(oTF As CydeTra.cCydeTra) As CydeTra.cRespProv
        Dim oConfig As CydeTra.cConfig = oTF.oConfig
        Select Case oConfig.CodFabricante

            ' Each printer code maps to its own print routine, and "BE" shares BematechVE with the
            ' code read from the embedded strings.
            Case "TF"
                Return FiscalPrinterService2.PrintDocFiscal(oTF)

            Case "BE",
                 App.EmbeddedStrings.ReadString(210813)
                Return BematechVE.PrintDocFiscal(oTF)

            Case "PE"
                Return FiscalPrinter.PrintDocFiscal(oTF)

            Case "VM"
                Return VmaxVe.PrintDocFiscal(oTF)

            Case "IT"
                Return RigaVe.PrintDocFiscal(oTF)

            ' These codes go to VENNIF, which selects the electronic sender by checking
            ' CodFabricante again.
            Case "",
                 "",
                 ""
                Return VENNIF(oTF)

            Case Else
        End Select
        Return New CydeTra.cRespProv
    End Function

End Class
