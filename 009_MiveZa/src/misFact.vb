' Turns one ERP transaction into an invoice or credit-note JSON document, posts it to a REST
' fiscal API, waits, queries its status once and folds the outcome into a cRespProv.
' putTransaccion calls getJsonTransaccion, which assembles the payload from the getXxx builders,
' and then PostInvoiceProcess. PostInvoiceProcess gets a token, reuses a stored DocumentId or
' posts a new document, sleeps, calls GetDocumentStatus and classifies the returned status code.
' Every network call goes through API, which always sends a POST. EnviarArchivosAdjuntos
' separately attaches a file to an already-registered document through AttachRG. The only shared
' state is the two base URLs, which are read once from appSettings.
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Newtonsoft.Json
Imports System.Net
Imports CydeTra
Imports TalteRex.Extensiones

Public Class misFact
    ''' <summary>
    ''' Read once when the type is first used. The two-argument If falls back to the literal only
    ''' when the appSettings key is absent (Nothing). A key that is present but empty is used as it
    ''' stands.
    ''' </summary>
    Private Shared ReadOnly UrlTest As String = If(System.Configuration.ConfigurationManager.AppSettings("misFact.UrlTest"), "https://test.fiscal-api.example/api/dian")
    Private Shared ReadOnly UrlProdu As String = If(System.Configuration.ConfigurationManager.AppSettings("misFact.UrlProdu"), "https://fiscal-api.example/api/dian")
    ''' <summary>
    ''' Single HTTP entry point. sServicio is the path plus its query string, appended after a slash
    ''' to the chosen base URL. A bearer header is added only for a non-empty token, a JSON body
    ''' only when oTran is not Nothing, and a multipart file only for a non-empty path. sAToken and
    ''' sRutaPDF must not be Nothing, because their Length is read.
    ''' </summary>
    Public Shared Function API(sServicio As String, sAToken As String, oTran As Object, bTesteo As Boolean, Optional sRutaPDF As String = "") As cRestResponse
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        ' This assignment replaces the one above, so the effective setting is TLS 1.1 or 1.2.
        ' ServicePointManager is process-wide, so this also affects every other connection the
        ' application opens afterwards.
        ServicePointManager.SecurityProtocol = DirectCast(SecurityProtocolType.Tls11, SecurityProtocolType) Or DirectCast(SecurityProtocolType.Tls12, SecurityProtocolType)

        Dim sUrl = If(bTesteo, UrlTest, UrlProdu)

        ' The service string is not escaped here, so any query value that may contain reserved
        ' characters must be escaped by the caller, as getToken does.
        Dim client = New RestSharp.RestClient(String.Format("{0}/{1}", sUrl, sServicio))
        Dim request = New RestSharp.RestRequest(RestSharp.Method.POST)
        ' Properties that are Nothing are left out of the JSON. Value-type properties are always
        ' written, even when unset.
        Dim jsonToSend = JsonConvert.SerializeObject(oTran, Newtonsoft.Json.Formatting.Indented, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})

        Dim sJson = jsonToSend
        With request
            .AddHeader("application-id", "YOUR-APPLICATION-ID")
            .AddHeader("User-Agent", "*/*")
            .AddHeader("Accept", "*/*")
        End With

        If sAToken.Length > 0 Then
            request.AddHeader("Authorization", String.Format("Bearer {0}", sAToken))
        End If

        If Not oTran Is Nothing Then
            request.AddParameter("", sJson, RestSharp.ParameterType.RequestBody)
        End If

        If sRutaPDF.Length > 0 Then
            request.AddFile("GRPDF", sRutaPDF)
        End If

        Try
            ' Any exception thrown while executing is caught below and returned as status 0, with
            ' the message in both Content and StatusDescription. Callers therefore only ever see a
            ' non-200 status, never an exception, from this method.
            Dim response As RestSharp.IRestResponse = client.Execute(request)
            Return New cRestResponse With {.StatusCode = response.StatusCode, .Content = response.Content, .StatusDescription = response.StatusDescription}
        Catch ex As Exception
            Return New cRestResponse With {.StatusCode = "0", .Content = ex.Message, .StatusDescription = ex.Message}
        End Try

    End Function
    ''' <summary>
    ''' Credenciales(0) and (1) are escaped into the query string as user name and password. The
    ''' request has no body and no token. A 200 reply is taken as the token after every double quote
    ''' is removed, so a JSON string reply such as "abc" becomes abc. A status-0 transport failure
    ''' also ends in the throw below.
    ''' </summary>
    Public Shared Function getToken(ByVal oFactElec As cFacturacionElectronica) As String
        Dim sServicio = String.Format("Auth?Username={0}&Password={1}", Uri.EscapeDataString(oFactElec.Credenciales(0)), Uri.EscapeDataString(oFactElec.Credenciales(1)))
        Dim oResp As cRestResponse = API(sServicio, "", Nothing, oFactElec.Testeo)
        If oResp.StatusCode = 200 Then
            Return oResp.Content.Replace("""", "")
        Else
            ' A failed login throws with the error text, so it is never sent as a bearer value.
            Throw New Exception(String.Format("ERROR: Respuesta: {0}", oResp.Content))
        End If

    End Function
    ''' <summary>
    ''' Posts the payload and returns the provider's DocumentId. Credenciales(2) is the provider
    ''' value. Only TipoFac "N" switches to the credit-note endpoint; every other value posts to the
    ''' invoice endpoint.
    ''' </summary>
    Private Shared Function PostDocumentId(ByVal sTipoFac As String, ByVal oFactElec As cFacturacionElectronica, ByVal sAToken As String, ByVal oTran As Object) As cRespDocumentId
        Dim sServicio = String.Format("invoice?provider={0}&documenttype=document", oFactElec.Credenciales(2))
        If sTipoFac = "N" Then
            sServicio = String.Format("creditnote?provider={0}&documentType=document", oFactElec.Credenciales(2))
        End If

        Dim oResp = API(sServicio, sAToken, oTran, oFactElec.Testeo, "")
        If oResp.StatusCode = 200 Then
            ' On 200 the whole body is read as a cRespDocumentId; EsError is not set here.
            Dim oDeserialized = JsonConvert.DeserializeObject(Of cRespDocumentId)(oResp.Content)
            Return oDeserialized
        Else
            ' Raw body is the fallback text. If the body parses as a cMessage, its Message
            ' replaces it. A body that is not JSON raises JsonException, which is swallowed so the
            ' raw text is kept.
            Dim sMensaje As String = oResp.Content
            Try
                Dim oMessage = JsonConvert.DeserializeObject(Of cMessage)(oResp.Content)
                If oMessage IsNot Nothing Then
                    sMensaje = oMessage.Message
                End If
            Catch ex As JsonException
            End Try
            ' Example: a 400 reply whose body carries Message "x" gives "Respuesta API, Código
            ' 400, Status Bad Request, Message: x", with an empty DocumentId.
            Return New cRespDocumentId With {.DocumentId = "", .EsError = True, .ErrorDescripcion = String.Format("Respuesta API, Código {0}, Status {1}, Message: {2}", oResp.StatusCode, oResp.StatusDescription, sMensaje)}
        End If

    End Function
    ''' <summary>
    ''' Asks for the state of a posted document; document type 1 is an invoice and 2 is a credit
    ''' note (TipoFac "N"). Both outcomes return a non-null DIANErrors list, because
    ''' PostInvoiceProcess reads its Count without a check.
    ''' </summary>
    Private Shared Function GetDocumentStatus(ByVal oTF As cCydeTra, ByVal sDocumentId As String, ByVal sAToken As String) As cGetDocumentStatus
        Dim oTrans = oTF.oTransERP
        Dim oCfg = oTF.oConfig
        Dim oFactElec = oCfg.oFactElec

        Dim iTipoDoc As Integer = 1
        If oTrans.TipoFac = "N" Then
            iTipoDoc = 2
        End If
        Dim sServicio = String.Format("invoice/status?provider={0}&documentType={1}&documentId={2}", oFactElec.Credenciales(2), iTipoDoc, sDocumentId)
        Dim oResp As cRestResponse = API(sServicio, sAToken, Nothing, oFactElec.Testeo)
        If oResp.StatusCode = 200 Then
            Dim oDeserialized = JsonConvert.DeserializeObject(Of cGetDocumentStatus)(oResp.Content)

            If oDeserialized.DIANErrors Is Nothing Then
                oDeserialized.DIANErrors = New List(Of cDianerror)
            End If

            Return oDeserialized
        Else
            ' A failed query is reported as one error with code "0" carrying the HTTP status
            ' description, and an empty CUFE. DocumentStatus is not set on this object.
            Dim lstDianErrors As List(Of cDianerror) = New List(Of cDianerror)
            lstDianErrors.Add(
            New cDianerror With {
                .Code = "0",
                .Description = oResp.StatusDescription
            }
            )
            Return New cGetDocumentStatus With {.CUFE = "", .DIANErrors = lstDianErrors}
        End If

    End Function
    ''' <summary>
    ''' Uploads sArchivoFull as the multipart file "GRPDF" to an already-registered document, with
    ''' the same 1/2 document-type rule as GetDocumentStatus. The returned text is the HTTP status
    ''' code converted to String, or the sign-in error message.
    ''' </summary>
    Public Shared Function AttachRG(oTF As cCydeTra, ByVal sDocumentID As String, ByVal sArchivoFull As String) As String
        Dim oTrans = oTF.oTransERP
        Dim oCfg = oTF.oConfig

        Dim iTipoDoc As Integer = 1
        If oTrans.TipoFac = "N" Then
            iTipoDoc = 2
        End If
        Dim oFactElec = oCfg.oFactElec
        ' Each attachment signs in again with a fresh token. The caller only logs this result, so
        ' a failed sign-in comes back as its text.
        Dim sToken As String
        Try
            sToken = getToken(oCfg.oFactElec)
        Catch ex As Exception
            Return ex.Message
        End Try
        Dim sServicio = String.Format("invoice/attachRG?provider={0}&documentId={1}&documentType={2}", oFactElec.Credenciales(2), sDocumentID, iTipoDoc)
        Dim oResp As cRestResponse = API(sServicio, sToken, Nothing, oFactElec.Testeo, sArchivoFull)
        Return oResp.StatusCode
    End Function
    ''' <summary>
    ''' Sends one built payload and turns the outcome into a cRespProv. EnEspera starts False and is
    ''' only raised by the pending branches. A getToken failure is not caught here, so it propagates
    ''' to the caller of putTransaccion.
    ''' </summary>
    Private Shared Function PostInvoiceProcess(ByVal oTF As cCydeTra, ByVal oTran As Object) As cRespProv
        Dim oTrans = oTF.oTransERP
        Dim oCfg = oTF.oConfig
        Dim oFactElec = oCfg.oFactElec

        Dim oResp = cRespProv.ctr
        With oResp
            .CrearXML = False
            .Numero = oTrans.NumeroD
            .Impresora = oCfg.CodFabricante
            .WSObjeto = oTran
            .HaciendaRespuesta = ""
        End With

        oResp.EnEspera = False
        Dim sToken = getToken(oCfg.oFactElec)
        Dim oRespDoc = SpoolerQueries.getFacturaElectronicaProveedor(oTrans)
        Dim oRespPost As cRespDocumentId
        ' When the stored lookup already has a DocumentId, nothing new is posted, so a resend only
        ' re-queries the status of that document. DocumentId must not be Nothing here.
        If oRespDoc.DocumentId.Length > 0 Then
            oRespPost = oRespDoc
        Else
            oRespPost = PostDocumentId(oTrans.TipoFac, oCfg.oFactElec, sToken, oTran)
        End If

        ' The label reads FACTURA only for "D"; every other TipoFac is labelled NOTA CREDITO.
        Dim sRes As String = String.Format("{0}: {1}", IIf(oTrans.TipoFac = "D", "FACTURA", "NOTA CREDITO"), oTrans.NumeroD)
        If Not oRespPost.EsError Then
            sRes = sRes & String.Format(". DocumentId Recibido: {0} <BR>", oRespPost.DocumentId)
            oResp.ProveedorRespuesta = oRespPost.DocumentId
            ' There is one fixed ten-second blocking wait and a single status query, with no retry
            ' loop. A document the provider has not finished within that time falls into the
            ' pending branches.
            Threading.Thread.Sleep(10000)
            Dim oStatus = GetDocumentStatus(oTF, oRespPost.DocumentId, sToken)
            Select Case oStatus.DocumentStatus
                ' These status values count as accepted. HaciendaRespuesta receives the CUFE for
                ' invoices and the CUDE for credit notes. EnEspera stays False, and WSRespuesta is
                ' not assigned on this path.
                Case 72 To 74, 90, 92, 94
                    oResp.HaciendaRespuesta = oStatus.CUFE
                    If oTrans.TipoFac = "N" Then
                        oResp.HaciendaRespuesta = oStatus.CUDE
                    End If
                    oResp.EsError = False
                Case Else
                    ' Every status outside the accepted set except ERROR_A_VALIDAR_GARNOVIO ends
                    ' with EsError False and EnEspera True, including codes not listed here, so
                    ' the caller treats the document as pending and resends it rather than failing
                    ' it.
                    Select Case oStatus.DocumentStatus
                        Case cGetDocumentStatus.Status.NADA
                            sRes = sRes & "Nada que hacer con la transacción en este momento, vuelva a enviar.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.ENVIADO_A_COLA
                            sRes = sRes & "Enviado a Cola. Proceso en espera por conexión con DIAN.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.FIRMA_DOCUMENTO
                            sRes = sRes & "Documento firmando. Proceso en espera.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.ENVIADO_A_PARAMETRIZAR
                            sRes = sRes & "Documento enviado a implementar en DIAN, esto sucede cuando un documento fue enviado previamente y fue rechazado por alguna regla de FISCORA, al corregir la regla que produjo rechazo, este será enviado por el PROCESADOR y estará en espera de respuesta de la DIAN.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.IMPOSIBLE_DE_CONCLUIR
                            sRes = sRes & "Documento no se puede concluir, debe contactar a soporte de fiscora.example, si no logran resolver el impase, el documento debe anularse en este sistema y volver a emitirse.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.APLAZADO_PARA_ENVIO
                            sRes = sRes & "Documento esperando para ser aplazado para envio.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.REINTENTAR_ENVIO
                            sRes = sRes & "Documento esperando a que se puedan reintentar el envio.<BR>"
                            oResp.EsError = False
                            oResp.EnEspera = True
                        Case cGetDocumentStatus.Status.ERROR_A_VALIDAR_GARNOVIO
                            sRes = sRes & String.Format("<STRONG>Documento rechazado, tiene errores internos, <A HREF='{0}'>soporte</A>.</STRONG><BR>", oStatus.DocumentStatus)
                            oResp.EsError = True
                            oResp.EnEspera = False
                        Case Else
                            Dim sNota = String.Format("VERIFICAR STATUS {0} EN LA BASE DE CONOCIMIENTO.", oStatus.DocumentStatus)
                            sRes = sRes & String.Format("{0}/{1}", sNota, vbCrLf)
                            ' The unrecognised status is also written to the text log, so unknown
                            ' codes can be found after the fact.
                            App.SharedServices.TextLogger.TXTLogJson(sNota)
                            oResp.EnEspera = True
                            oResp.EsError = False
                    End Select
                    ' Provider errors are appended after the status message. Descriptions of one
                    ' character or less are skipped, and a Description of Nothing would throw on
                    ' Length. Example: errors "x" and "Regla no cumplida" add only the second
                    ' line.
                    If oStatus.DIANErrors.Count > 0 Then 'saldrían como warnings
                        Dim sErrors = "<STRONG>Log Proveedor:<BR>"
                        For Each oErr As cDianerror In oStatus.DIANErrors
                            If oErr.Description.Length > 1 Then
                                sErrors = sErrors & String.Format("<BR>{0}", oErr.Description.ToString)
                            End If
                        Next
                        sRes = sRes & sErrors
                    End If
                    ' WSRespuesta is an HTML fragment built with <BR> and <STRONG>, so whatever
                    ' displays it must render HTML.
                    oResp.WSRespuesta = sRes
            End Select
        Else
            ' A failed post is a hard error: EsError is True and EnEspera stays False, so this
            ' path is not treated as pending. The label and the API description are joined with
            ' "/".
            oResp.EsError = True
            oResp.WSRespuesta = String.Format("{0}/{1}", sRes, oRespPost.ErrorDescripcion)
        End If

        Return oResp
    End Function
    Public Shared Function EnviarArchivosAdjuntos(oTF As cCydeTra, ByVal sArchivoFull As String) As String
        Dim oCfg = oTF.oConfig
        Dim oFactElec = oCfg.oFactElec

        ' Whatever DocumentId the stored lookup returns, including an empty one, is passed on to
        ' AttachRG unchecked.
        Dim oRespPost = SpoolerQueries.getFacturaElectronicaProveedor(oTF.oTransERP)
        Dim sResp = AttachRG(oTF, oRespPost.DocumentId, sArchivoFull)
        Return sResp

    End Function
    Public Shared Function putTransaccion(ByVal oTF As cCydeTra) As cRespProv
        Dim oTran As Object = getJsonTransaccion(oTF)
        Return PostInvoiceProcess(oTF, oTran)

    End Function
    ''' <summary>
    ''' Only "D" builds the invoice shape; every other TipoFac builds the note shape. PostDocumentId
    ''' and GetDocumentStatus, by contrast, choose the credit-note endpoint only for "N". Both
    ''' shapes share the customer, item, tax, allowance, payment and total builders, so a change to
    ''' any of these affects both document kinds.
    ''' </summary>
    Private Shared Function getJsonTransaccion(ByVal oTF As cCydeTra) As Object
        Dim oTrans = oTF.oTransERP
        If oTrans.TipoFac = "D" Then 'FACTURA
            Dim oTran As New cTransaccion
            With oTran
                .CustomerInformation = getCustomerInformation(oTrans)
                .InvoiceGeneralInformation = getInvoiceGeneralInformation(oTF)
                ' The invoice sends an empty cDelivery. Its string members are Nothing and so are
                ' omitted, while DeliveryDate is a value type and is written at its default.
                .Delivery = New cDelivery
                .AdditionalDocuments = New cAdditionaldocuments With {.OrderReference = "", .DespatchDocumentReference = "", .ReceiptDocumentReference = "", .AdditionalDocument = New List(Of Object)}
                .AdditionalProperty = New List(Of Object)
                .ItemInformation = getItemInformation(oTrans)
                .InvoiceAllowanceCharge = getInvoiceAllowanceCharge(oTrans)
                .InvoiceTaxTotal = getInvoicetaxtotal(oTrans)
                .PaymentSummary = getPaymentSummary(oTrans)
                .InvoiceTotal = getInvoicetotal(oTrans)
            End With
            Return oTran
        Else 'NOTA CREDITO
            Dim oNotas As New cNotas
            With oNotas
                .CustomerInformation = getCustomerInformation(oTrans)
                .NoteGeneralInformation = getNoteGeneralInformation(oTF)
                .Delivery = getDelivery(oTrans)
                .AdditionalDocuments = New cAdditionaldocuments With {.OrderReference = "", .DespatchDocumentReference = "", .ReceiptDocumentReference = "", .AdditionalDocument = New List(Of Object)}
                .AdditionalProperty = New List(Of Object)
                .ItemInformation = getItemInformation(oTrans)
                .NoteAllowanceCharge = getInvoiceAllowanceCharge(oTrans)
                .NoteTaxTotal = getInvoicetaxtotal(oTrans)
                .PaymentSummary = getPaymentSummary(oTrans)
                .NoteTotal = getInvoicetotal(oTrans)
            End With
            Return oNotas
        End If
    End Function
    ''' <summary>
    ''' Json.NET writes these property names verbatim as JSON keys, so renaming a property changes
    ''' the request the API receives.
    ''' </summary>
    Class cTransaccion
        Public Property CustomerInformation As cCustomerinformation
        Public Property InvoiceGeneralInformation As cInvoicegeneralinformation
        Public Property Delivery As cDelivery
        Public Property AdditionalDocuments As cAdditionaldocuments
        Public Property AdditionalProperty As List(Of Object)
        Public Property PaymentSummary As cPaymentsummary
        Public Property ItemInformation As List(Of cIteminformation)
        Public Property InvoiceTaxTotal As List(Of cInvoicetaxtotal)
        Public Property InvoiceAllowanceCharge As List(Of cAllowanceCharge)
        Public Property InvoiceTotal As cInvoicetotal
    End Class
    ''' <summary>
    ''' Mirrors cTransaccion with Note-prefixed keys. The note-specific builders fill only
    ''' NoteGeneralInformation and Delivery.
    ''' </summary>
    Class cNotas
        Public Property CustomerInformation As cCustomerinformation
        Public Property NoteGeneralInformation As cNotegeneralinformation
        Public Property Delivery As cDelivery
        Public Property AdditionalDocuments As cAdditionaldocuments
        Public Property AdditionalProperty As List(Of Object)
        Public Property PaymentSummary As cPaymentsummary
        Public Property ItemInformation As List(Of cIteminformation)
        Public Property NoteTaxTotal As List(Of cInvoicetaxtotal)
        Public Property NoteAllowanceCharge As List(Of cAllowanceCharge)
        Public Property NoteTotal As cInvoicetotal
    End Class
    ''' <summary>
    ''' Keys such as Citynombres and PartecipationPercent are sent exactly as declared.
    ''' </summary>
    Class cCustomerinformation
        Public Property IdentificationType As Integer
        Public Property Identification As String
        Public Property DV As Integer
        Public Property RegistrationName As String
        Public Property CountryCode As String
        Public Property CountryName As String
        Public Property SubdivisionCode As String
        Public Property SubdivisionName As String
        Public Property CityCode As String
        Public Property Citynombres As String
        Public Property AddressLine As String
        Public Property Telephone As String
        Public Property Email As String
        Public Property CustomerCode As String
        Public Property AdditionalAccountID As Integer
        Public Property TaxLevelCodeListName As Integer
        Public Property PostalZone As String
        Public Property TaxSchemeCode As String
        Public Property TaxSchemeName As String
        Public Property FiscalResponsabilities As String
        Public Property PartecipationPercent As Decimal
        Public Property AdditionalCustomer As Object
    End Class
    ''' <summary>
    ''' getInvoiceGeneralInformation fills the numeric members from String expressions through
    ''' implicit conversion. A value that cannot convert throws while the payload is being built,
    ''' before any request is sent.
    ''' </summary>
    Class cInvoicegeneralinformation
        Public Property InvoiceAuthorizationNumber As Long
        Public Property PreinvoiceNumber As Integer
        Public Property InvoiceNumber As Integer
        Public Property DaysOff As Integer
        Public Property Currency As String
        Public Property ExchangeRate As String
        Public Property ExchangeRateDate As String
        Public Property SalesPerson As String
        Public Property InvoiceDueDate As Date
        Public Property Note As String
        Public Property ExternalGR As Boolean
    End Class
    Class cNotegeneralinformation
        Public Property NoteNumber As String
        Public Property CUFE As String
        Public Property ReferenceID As String
        Public Property IssueDate As DateTime
        Public Property CustomizationID As String
        Public Property DiscrepancyCode As Integer
        Public Property Currency As String
        Public Property Note As String
        Public Property ExternalGR As Boolean
    End Class
    Class cDelivery
        Public Property AddressLine As String
        Public Property CountryCode As String
        Public Property CountryName As String
        Public Property SubdivisionCode As String
        Public Property SubdivisionName As String
        Public Property CityCode As String
        Public Property CityName As String
        Public Property ContactPerson As String
        Public Property DeliveryDate As Date
        Public Property DeliveryCompany As String
    End Class
    Class cAdditionaldocuments
        Public Property OrderReference As String
        Public Property DespatchDocumentReference As String
        Public Property ReceiptDocumentReference As String
        Public Property AdditionalDocument As List(Of Object)
    End Class
    Class cPaymentsummary
        Public Property PaymentType As Integer
        Public Property PaymentMeans As String
        Public Property PaymentNote As String
    End Class
    Class cInvoicetotal
        Public Property LineExtensionAmount As Decimal
        Public Property TaxExclusiveAmount As Decimal
        Public Property TaxInclusiveAmount As Decimal
        Public Property AllowanceTotalAmount As Decimal
        Public Property ChargeTotalAmount As Decimal
        Public Property PrePaidAmount As Decimal
        Public Property PayableAmount As Decimal
    End Class
    Class cIteminformation
        Public Property ItemReference As Object
        Public Property Name As String
        Public Property Quatity As Decimal
        Public Property Price As Decimal
        Public Property LineAllowanceTotal As Decimal
        Public Property LineChargeTotal As Decimal
        Public Property LineTotalTaxes As Decimal
        Public Property LineTotal As Decimal
        Public Property LineExtensionAmount As Decimal
        Public Property MeasureUnitCode As String
        Public Property FreeOFChargeIndicator As Boolean
        Public Property AdditionalReference As List(Of Object)
        Public Property AdditionalProperty As List(Of Object)
        Public Property TaxesInformation As List(Of cTaxesinformation)
        Public Property AllowanceCharge As List(Of cAllowanceCharge)
    End Class
    ''' <summary>
    ''' TaxableAmount is Integer here but Decimal in cInvoicetaxtotal. Per-line bases are rounded by
    ''' getItemInformation, while document totals keep their fractions.
    ''' </summary>
    Class cTaxesinformation
        Public Property Id As String
        Public Property TaxEvidenceIndicator As Boolean
        Public Property TaxableAmount As Integer
        Public Property TaxAmount As Decimal
        Public Property Percent As Decimal
        Public Property BaseUnitMeasure As Nullable(Of Decimal)
        Public Property PerUnitAmount As Nullable(Of Decimal)
    End Class
    ''' <summary>
    ''' Id is Integer, so the "01" assigned in getInvoiceAllowanceCharge is sent as 1.
    ''' </summary>
    Class cAllowanceCharge
        Public Property Id As Integer
        Public Property ChargeIndicator As Boolean
        Public Property AllowanceChargeReason As Object
        Public Property MultiplierFactorNumeric As Decimal
        Public Property Amount As Decimal
        Public Property BaseAmount As Decimal
    End Class
    Class cInvoicetaxtotal
        Public Property Id As String
        Public Property TaxEvidenceIndicator As Boolean
        Public Property TaxableAmount As Decimal
        Public Property TaxAmount As Decimal
        Public Property Percent As Decimal
        Public Property BaseUnitMeasure As Nullable(Of Decimal)
        Public Property PerUnitAmount As Nullable(Of Decimal)
    End Class

    Private Shared Function getCustomerInformation(ByVal oTran As cTransERP) As cCustomerinformation
        Dim oCust As New cCustomerinformation
        With oCust
            ' TipoIdentificacion is stored as an Integer here and compared as the text "31" for
            ' AdditionalAccountID below.
            .IdentificationType = oTran.oClient.oInfoCol.TipoIdentificacion
            .Identification = oTran.oClient.ID3
            .DV = oTran.oClient.oInfoCol.DigitoVerificador
            .RegistrationName = oTran.Descrip
            .CountryCode = "CO"
            .CountryName = "Colombia"
            ' The codes are zero-padded: state 5 becomes "05" and city 1 becomes "0001".
            .SubdivisionCode = oTran.oClient.EstadoCod.ToString("00")
            .SubdivisionName = oTran.oClient.EstadoDescrip
            .CityCode = oTran.oClient.CiudadCod.ToString("0000")
            .Citynombres = oTran.oClient.CiudadDescrip
            ' Both address lines are joined with a single space, so an empty second line leaves a
            ' trailing space.
            .AddressLine = String.Format("{0} {1}", oTran.Direc1, oTran.Direc2)
            ' Every non-digit is stripped first, then the first ten digits are kept. Example:
            ' "(601) 555-1234 ext 9" becomes "60155512349" and then "6015551234".
            .Telephone = Left(Regex.Replace(oTran.Telef, "[^\d]", ""), 10)
            .Email = oTran.oClient.Email
            .CustomerCode = oTran.CodClie
            ' The value is 1 only when the identification type equals "31"; every other type gets
            ' 2.
            .AdditionalAccountID = If(oTran.oClient.oInfoCol.TipoIdentificacion <> "31", 2, 1)
            .TaxLevelCodeListName = 48
            .PostalZone = oTran.oClient.ZipCode
            .TaxSchemeCode = "01"
            .TaxSchemeName = "IVA"
            .FiscalResponsabilities = oTran.oClient.oInfoCol.ResponsabilidadesFiscales
            .PartecipationPercent = 100
        End With
        Return oCust
    End Function
    Private Shared Function getInvoiceGeneralInformation(ByVal oTF As cCydeTra) As cInvoicegeneralinformation
        Dim oTran = oTF.oTransERP
        Return New cInvoicegeneralinformation With {
                .InvoiceAuthorizationNumber = oTF.oConfig.oFactElec.Credenciales(3),
                .PreinvoiceNumber = oTran.NumeroD.Replace(oTran.oCorrelativos.ValueStr, ""),
                .InvoiceNumber = oTran.NumeroD.Replace(oTran.oCorrelativos.ValueStr, ""),
                .DaysOff = DateDiff(DateInterval.Day, oTran.FechaE, oTran.FechaV),
                .Currency = "COP",
                .ExchangeRate = "",
                .ExchangeRateDate = "",
                .SalesPerson = oTran.DescVend,
                .InvoiceDueDate = oTran.FechaV,
                .Note = getNotes(oTran),
                .ExternalGR = If(oTF.oConfig.oFactElec?.TipoRepresentacionGrafica = "EXTERNAL", True, False)}
    End Function
    Private Shared Function getNoteGeneralInformation(ByVal oTF As cCydeTra) As cNotegeneralinformation
        Dim oTran = oTF.oTransERP
        Return New cNotegeneralinformation With {
                .IssueDate = Now.ToString("yyyy-MM-dd"),
                .NoteNumber = oTran.NumeroD,
                .CUFE = oTran.oReferencia.HaciendaRespuesta,
                .ReferenceID = oTran.oReferencia.NumeroD,
                .DiscrepancyCode = 5,
                .Currency = "COP",
                .CustomizationID = "20",
                .Note = getNotes(oTran),
                .ExternalGR = If(oTF.oConfig.oFactElec?.TipoRepresentacionGrafica = "EXTERNAL", True, False)}
    End Function

    ''' <summary>
    ''' Builds one entry per ERP line, each with its own discount and tax list. LineTotal adds the
    ''' line tax to the net amount: TotalItem 100 with MontoImp 19 gives LineExtensionAmount 100 and
    ''' LineTotal 119.
    ''' </summary>
    Private Shared Function getItemInformation(ByVal oTran As cTransERP) As List(Of cIteminformation)
        Dim oLst As New List(Of cIteminformation)
        For Each oTItem As cItemTrans In oTran.lItemsTrans
            With oTItem
                Dim oItem = New cIteminformation With {
                    .ItemReference = oTItem.CodItem,
                    .Name = oTItem.Descrip1,
                    .Quatity = oTItem.Cantidad,
                    .Price = oTItem.Precio,
                    .LineAllowanceTotal = 0,
                    .LineChargeTotal = 0,
                    .LineTotalTaxes = oTItem.MontoImp,
                    .LineTotal = oTItem.TotalItem + oTItem.MontoImp,
                    .LineExtensionAmount = oTItem.TotalItem,
                    .MeasureUnitCode = oTItem.Unidad,
                    .FreeOFChargeIndicator = False,
                    .AdditionalReference = New List(Of Object),
                    .AdditionalProperty = New List(Of Object)
                }
                ' A discount percentage of either sign adds a single allowance. Its Amount is the
                ' list-price total minus the sold-price total: PriceO 50, Precio 45 and Cantidad 2
                ' give Amount 10 against BaseAmount 100. Lines without a discount get an empty
                ' list rather than Nothing.
                If Math.Abs(.DescuentoPorc) > 0 Then
                    Dim oDescuentoPorItem As New List(Of cAllowanceCharge)
                    oDescuentoPorItem.Add(New cAllowanceCharge With {
                                          .Id = 1,
                                          .ChargeIndicator = False,
                                          .AllowanceChargeReason = "DESCUENTO INDIVIDUAL",
                                          .MultiplierFactorNumeric = Math.Abs(oTItem.DescuentoPorc).stDO,
                                          .Amount = oTItem.PriceO * oTItem.Cantidad - oTItem.Precio * oTItem.Cantidad,
                                          .BaseAmount = (oTItem.PriceO * oTItem.Cantidad).stDO
                                          })
                    oItem.AllowanceCharge = oDescuentoPorItem
                Else
                    oItem.AllowanceCharge = New List(Of cAllowanceCharge)
                End If
                'Impuestos
                Dim oTaxes As New List(Of cTaxesinformation)
                ' A tax row belongs to this line only when both the line number and the item code
                ' match. A line with no matching rows gets an empty TaxesInformation list.
                For Each oT As cTax In oTran.lItemsTax.Where(Function(oX) oX.NroLinea = oTItem.NroLinea And oX.CodItem = oTItem.CodItem)
                    Dim sTAX = "01"
                    Dim nBase As Decimal = oT.TGravable
                    Dim nIVA = oT.MtoTax 'iva seleccionado {12, 19, 5)
                    Dim nUVT As Nullable(Of Decimal) = 0
                    Dim nValorUVT As Nullable(Of Decimal) = 0
                    Select Case oT.CodTaxs
                        Case "02"
                            sTAX = "02"
                        ' Code "03" is sent as a per-unit tax: its base becomes the tax amount,
                        ' BaseUnitMeasure becomes the line quantity and PerUnitAmount becomes the
                        ' same amount. Cantidad 3 and Monto 600 give base 600, measure 3 and
                        ' per-unit 600. Codes other than "02" and "03" are sent as "01".
                        Case "03"
                            sTAX = "03"
                            nBase = oT.Monto
                            nIVA = 0
                            nUVT = oTItem.Cantidad
                            nValorUVT = oT.Monto
                        Case Else
                            sTAX = "01"
                    End Select

                    Dim oTax = New cTaxesinformation With {
                        .Id = sTAX,
                        .TaxEvidenceIndicator = False,
                        .TaxableAmount = Convert.ToInt32(nBase),
                        .TaxAmount = oT.Monto,
                        .Percent = oT.MtoTax,
                        .BaseUnitMeasure = nUVT,
                        .PerUnitAmount = nValorUVT
                    }
                    oTaxes.Add(oTax)
                Next
                oItem.TaxesInformation = oTaxes
                oLst.Add(oItem)
            End With
        Next
        Return oLst

    End Function
    ''' <summary>
    ''' Credit takes precedence: any positive Credito gives payment type 2 and a note with the
    ''' number of days. Otherwise the type is 1 and the means starts at "ZZZ". The card and transfer
    ''' checks run in order, so when CancelC and CancelT are both positive, "48" is the one sent.
    ''' </summary>
    Private Shared Function getPaymentSummary(ByVal oTran As cTransERP) As cPaymentsummary

        Dim nPayType = 1
        Dim sPayMeans = "ZZZ"
        Dim sPayNote = ""
        If oTran.Credito > 0 Then
            nPayType = 2
            sPayMeans = "CON" 'CREDITO
            sPayNote = String.Format("Plazo: {0} días", DateDiff(DateInterval.Day, oTran.FechaE, oTran.FechaV))
        Else
            If oTran.CancelC > 0 Then
                sPayMeans = "20"
            End If
            If oTran.CancelT > 0 Then
                sPayMeans = "48"
            End If
        End If
        Dim oPayments = New cPaymentsummary With {
                .PaymentType = nPayType,
                .PaymentMeans = sPayMeans,
                .PaymentNote = sPayNote
            }
        Return oPayments
    End Function
    ''' <summary>
    ''' A header-level discount is sent only when Descuentos is positive, as one allowance against
    ''' the document amount. Zero or negative sends an empty list.
    ''' </summary>
    Private Shared Function getInvoiceAllowanceCharge(ByVal oTran As cTransERP) As List(Of cAllowanceCharge)
        If oTran.Descuentos > 0 Then
            Dim oDesRef As New List(Of cAllowanceCharge)
            oDesRef.Add(New cAllowanceCharge With {
                            .Id = "01",
                            .ChargeIndicator = False,
                            .AllowanceChargeReason = "DESCUENTOS",
                            .MultiplierFactorNumeric = oTran.DescuentosPorc,
                            .Amount = oTran.Descuentos,
                            .BaseAmount = oTran.Monto
                        })
            Return oDesRef

        Else
            Return New List(Of cAllowanceCharge)
        End If
    End Function
    ''' <summary>
    ''' Mirrors the per-line tax mapping, with one difference: a "03" total sends BaseUnitMeasure 1
    ''' instead of the quantity. Bases here are not rounded.
    ''' </summary>
    Private Shared Function getInvoicetaxtotal(ByVal oTran As cTransERP) As List(Of cInvoicetaxtotal)
        Dim oTotalTaxes As New List(Of cInvoicetaxtotal)
        For Each oT As cTax In oTran.lTAXES
            Dim sTAX = "01"
            Dim nBase = oT.TGravable
            Dim nIVA = oT.MtoTax 'iva seleccionado {12, 19, 5)
            Dim nUVT As Nullable(Of Decimal) = 0
            Dim nValorUVT As Nullable(Of Decimal) = 0
            Select Case oT.CodTaxs
                Case "02"
                    sTAX = "02"
                Case "03"
                    sTAX = "03"
                    nBase = oT.Monto
                    nIVA = 0
                    nUVT = 1
                    nValorUVT = oT.Monto
                Case Else
                    sTAX = "01"
            End Select

            Dim oTax = New cInvoicetaxtotal With {
                    .Id = sTAX,
                    .TaxEvidenceIndicator = False,
                    .TaxableAmount = nBase,
                    .TaxAmount = oT.Monto,
                    .Percent = oT.MtoTax,
                    .BaseUnitMeasure = nUVT,
                    .PerUnitAmount = nValorUVT
                }
            oTotalTaxes.Add(oTax)
        Next
        ' The VAT retention is appended last as an "05" entry. Its base is the sum of all "01"
        ' bases, and its percent is back-computed: bases 1000 and 500 with RetenIVA 75 give base
        ' 1500 and percent 5.
        If oTran.RetenIVA > 0 Then
            Dim nBaseRetenIVA = oTotalTaxes.Where(Function(x) x.Id = "01").Select(Function(x) x.TaxableAmount).Sum
            Dim nPercentRetenIVA = (oTran.RetenIVA * 100) / nBaseRetenIVA
            Dim oRTEIVA As New cInvoicetaxtotal With {
                    .Id = "05",
                    .TaxEvidenceIndicator = True,
                    .TaxableAmount = nBaseRetenIVA,
                    .TaxAmount = oTran.RetenIVA,
                    .Percent = nPercentRetenIVA,
                    .BaseUnitMeasure = 0,
                    .PerUnitAmount = 0
                }

            oTotalTaxes.Add(oRTEIVA)
        End If
        Return oTotalTaxes
    End Function

    ''' <summary>
    ''' TaxInclusiveAmount adds the discounts back onto the document total, and PayableAmount is
    ''' cash plus credit. MtoTotal 1190 with Descuentos 100 gives 1290. Freight is sent as the
    ''' charge total, and nothing is ever prepaid.
    ''' </summary>
    Private Shared Function getInvoicetotal(ByVal oTran As cTransERP) As cInvoicetotal
        Return New cInvoicetotal With {
                .LineExtensionAmount = oTran.MontoItems,
                .TaxExclusiveAmount = oTran.TGravable,
                .TaxInclusiveAmount = oTran.MtoTotal + oTran.Descuentos,
                .AllowanceTotalAmount = oTran.Descuentos,
                .ChargeTotalAmount = oTran.Fletes,
                .PrePaidAmount = 0,
                .PayableAmount = oTran.Contado + oTran.Credito
            }
    End Function

    ''' <summary>
    ''' Used only for credit notes. The address and location codes are taken from the transaction
    ''' and client exactly as getCustomerInformation does, so both blocks always match.
    ''' </summary>
    Private Shared Function getDelivery(ByVal oTran As cTransERP) As cDelivery
        Dim oD As New cDelivery
        With oD
            .AddressLine = String.Format("{0} {1}", oTran.Direc1, oTran.Direc2)
            .CountryCode = "CO"
            .CountryName = "Colombia"
            .SubdivisionCode = oTran.oClient.EstadoCod.ToString("00")
            .SubdivisionName = oTran.oClient.EstadoDescrip
            .CityCode = oTran.oClient.CiudadCod.ToString("0000")
            .CityName = oTran.oClient.CiudadDescrip
            .ContactPerson = ""
            .DeliveryDate = Now.ToString("yyyy-MM-dd")
            .DeliveryCompany = ""
        End With
        Return oD
    End Function
    Private Shared Function getNotes(ByVal oTran As cTransERP) As String
        ' Trim runs on the whole formatted string, so only trailing whitespace from the notes is
        ' removed; the "<NOTAS> " prefix is always present.
        Dim sNotas As String = String.Format("<NOTAS> {0}", oTran.NotasCompleta).Trim
        Return sNotas
    End Function
End Class
