' Talks to a remote invoicing REST API through RestSharp and turns its invoices or credit notes,
' with their customer and line items, into the ERP transaction model. Every call goes through
' ExecuteRequest, which builds the URL from application settings and the organization credential,
' attaches the shared cached OAuth token and wraps either the reply or any exception in a
' cRestResponse. The token lives in one shared field that ExecuteRequest refreshes through
' GetValidToken before each authenticated call. ObtenerDatos drives the full path: it fetches the
' document, then its contact and each distinct item, and hands the assembled cRoot to ZohoToTrans.
Imports CydeTra.Extensiones.Extensiones
Imports TalteRex.Extensiones
Imports System.Text.RegularExpressions

Partial Public Class ZohoApi

    ''' <summary>
    ''' Shared by every call in the process and replaced only by ExecuteRequest when lensure is
    ''' True. It takes whatever GetValidToken returns, including an empty cToken after a failed
    ''' refresh.
    ''' </summary>
    Private Shared CachedToken As cToken
    ''' <summary>
    ''' sMethod chooses the call: "getToken" posts the credentials to the token URL,
    ''' "organizations?" lists organizations, and "GET" or "POST" append sCommand plus the
    ''' organization parameter. Token requests pass lensure False so that the refresh does not
    ''' recurse back into GetValidToken.
    ''' </summary>
    Private Shared Function ExecuteRequest(sMethod As String, sCommand As String, lensure As Boolean, c As CydeTra.cConfig) As cRestResponse
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12

        ' Must run before the header is built below, because the Authorization value is read from
        ' CachedToken.
        If lensure Then CachedToken = GetValidToken(c)

        ' Credential positions are fixed: index 0 is the organization id sent on data calls, and
        ' indexes 1 to 3 feed the token request.
        Dim aCred As List(Of String) = c.oOtraFuenteDatos.Credenciales
        Dim sOrgParam As String = "organizationid=" & aCred(0)
        ' The application setting overrides the built-in base address. When the key is absent,
        ' AppSettings returns Nothing and the default is used.
        Dim sUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("Zoho.ApiUrl"), "https://invoice.zoho.com/api/v3/")
        Dim rc As RestSharp.RestClient
        Dim request As RestSharp.RestRequest
        Select Case sMethod
            Case "getToken" : sUrl = If(System.Configuration.ConfigurationManager.AppSettings("Zoho.TokenUrl"), "https://accounts.zoho.com/oauth/v2/token")
            Case "organizations?" : sUrl &= "organizations?"
            ' sCommand is expected to end in "?" so that the organization parameter forms the
            ' query. For example, "contacts/42?" becomes the base plus
            ' "contacts/42?organizationid=" followed by credential 0.
            Case "GET", "POST" : sUrl &= sCommand & sOrgParam
        End Select
        rc = New RestSharp.RestClient(sUrl)

        ' Every call other than getToken is sent as GET, including sMethod "POST". That value only
        ' selects the URL shape above.
        request = New RestSharp.RestRequest(RestSharp.Method.GET)
        Select Case sMethod
            Case "getToken"
                request = New RestSharp.RestRequest(RestSharp.Method.POST)
                With request
                    .AddParameter("grant_type", aCred(1))
                    .AddParameter("client_id", aCred(2))
                    .AddParameter("client_secret", aCred(3))
                    .AddParameter("redirect_uri", "grant_type")

                End With
            Case Else
                ' Relies on CachedToken having been set by an earlier lensure call; its
                ' access_token is sent in the authorization scheme the API expects.
                request.AddHeader("Authorization", String.Format("Zoho-oauthtoken {0}", CachedToken.access_token))

        End Select
        Try
            Dim oResponse = rc.Execute(request)
            ' When auditing is on, logs the method and HTTP status. The body of a getToken reply,
            ' which carries the access token, is not written to the log.
            If App.FiscalGlobals.AuditEnabled Then App.SharedServices.TextLogger.WriteTextFile($"Retorno {App.FiscalGlobals.ErrorLogPath} Request: {sMethod}  => {oResponse.StatusCode}", If(sMethod = "getToken", "", oResponse.Content))
            ' The response text is rewritten before it is returned: every "creditnotes?" becomes
            ' "invoices?" and one further fixed substring is replaced, so callers deserialize the
            ' altered text.
            Return New cRestResponse With {.StatusCode = oResponse.StatusCode, .Content = oResponse.Content.Replace("creditnotes?", "invoices?").Replace(zDecrypt("LQNmaxpz"), zDecrypt("IiQ=")), .StatusDescription = oResponse.StatusDescription}
        Catch ex As Exception
            ' Any exception during execution or audit logging becomes a BadRequest response whose
            ' content is the exception message. Callers therefore check status codes rather than
            ' catch exceptions from this block.
            Return New cRestResponse With {.StatusCode = eRestStatusCode.BadRequest,
                .Content = ex.Message,
                .StatusDescription = ex.Message}
        End Try
    End Function
    ''' <summary>
    ''' Fetches one item by id after a token check. On a non-OK status it reads the error message
    ''' from the body as a cRoot, logs it and returns an empty cItem rather than Nothing.
    ''' </summary>
    Public Shared Function getItems(sID As String, oConfig As CydeTra.cConfig) As cItem
        Dim sCmd = $"items/{sID}?"
        Dim response = ExecuteRequest("POST", sCmd, True, oConfig)
        If response.StatusCode = eRestStatusCode.OK Then
            Return response.Content.toObj(Of cRoot)().item
        Else
            Dim oRoot As cRoot = response.Content.toObj(Of cRoot)()
            Dim sMsg = $"Error {response.StatusCode} grabando factura: {oRoot.message}"
            App.SharedServices.TextLogger.TXTLogJson(String.Format(zDecrypt("cAahFrNprBQ="), sMsg))
            Return New cItem
        End If
    End Function
    ''' <summary>
    ''' Same pattern as getItems for a contact: returns the parsed contact on OK, otherwise logs the
    ''' error and returns an empty cContactM.
    ''' </summary>
    Public Shared Function getContact(sID As String, oConfig As CydeTra.cConfig) As cContactM
        Dim sCmd = $"contacts/{sID}?"
        Dim response = ExecuteRequest("GET", sCmd, True, oConfig)
        If response.StatusCode = eRestStatusCode.OK Then
            Return response.Content.toObj(Of cRoot)().contact
        Else
            Dim oRoot As cRoot = response.Content.toObj(Of cRoot)()
            Dim sMsg = $"Error {response.StatusCode} grabando factura: {oRoot.message}"
            App.SharedServices.TextLogger.TXTLogJson(String.Format(zDecrypt("BwgzbhXD3GU6H4QXXv33Y1RoeJHy/zhwHI58oQ=="), sMsg))
            Return New cContactM
        End If
    End Function
    ''' <summary>
    ''' Only a search request queries the API, and its invoice list is mapped by ZohoToLTrans.
    ''' Otherwise the spooler flag is cleared and an empty list is returned.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As CydeTra.cConfig, oTran As cTransaccion) As List(Of CydeTra.cTransERP)
        If oTran.Busqueda Then
            Dim lTrans = getTransacciones(oConfig, oTran).invoices
            Return ZohoToLTrans(lTrans)
        Else
            App.FiscalGlobals.SpoolerRunning = False
            Return New List(Of CydeTra.cTransERP)
        End If
    End Function
    ''' <summary>
    ''' Returns the name of the organization whose id equals credential index 3, or a fixed message
    ''' when none matches. On failure it returns the logged error text, so callers always get a
    ''' string.
    ''' </summary>
    Public Shared Function getOrganizations(oConfig As CydeTra.cConfig) As String
        Dim _organizationIds As List(Of String) = oConfig.oOtraFuenteDatos.Credenciales
        Dim response = ExecuteRequest("organizations?", Nothing, True, oConfig)
        If response.StatusCode = eRestStatusCode.OK Then
            Dim oOrg As cOrganizations = response.Content.toObj(Of cRoot)().organizations.Where(Function(e) e.organization_id = _organizationIds(3)).FirstOrDefault()
            Return If(oOrg IsNot Nothing, oOrg.name, "No tiene acceso a la organización indicada.")
        Else
            Dim oRoot As cRoot = response.Content.toObj(Of cRoot)()
            Dim sMsg = $"Error {response.StatusCode} grabando factura: {oRoot.message}"
            App.SharedServices.TextLogger.TXTLogJson(String.Format(zDecrypt("BwgzbhXGU4sUH+V8Xf3lMkdPWgANlLWi74YD5hsMlaKM6b5TW9pzVNaHMGzopMw="), sMsg))
            Return sMsg
        End If
    End Function

    ''' <summary>
    ''' Reuses the cached token while its access_token is non-empty and Vence is later than now. A
    ''' Nothing access_token makes the length test Nothing, which AndAlso treats as False, forcing a
    ''' refresh. The result is not stored here; ExecuteRequest assigns it to CachedToken.
    ''' </summary>
    Private Shared Function GetValidToken(c As CydeTra.cConfig) As cToken
        Dim oResponse As cRestResponse
        If Not CachedToken Is Nothing AndAlso CachedToken.access_token?.Length > 0 AndAlso CachedToken.Vence > Now Then
            Return CachedToken
        Else
            ' Passing False keeps ExecuteRequest from calling back into this method.
            oResponse = ExecuteRequest("getToken", Nothing, False, c)
            If oResponse.StatusCode = eRestStatusCode.OK Then
                Return (oResponse.Content.toObj(Of cToken)())
            Else
                App.SharedServices.TextLogger.TXTLogJson(String.Format(zDecrypt("BwgzbhXEYMEBH/VbYNtFVoJ+IbwsUjKSRLK+Xva5GdfXyGuqLDO3"), oResponse.StatusCode, oResponse.StatusDescription))
                Return New cToken
            End If
        End If
    End Function
    ''' <summary>
    ''' Builds the list query. Type "D" switches to the credit-note endpoint and a different filter
    ''' field, and the two numbers add optional filters. For example, Tipo "F", an empty Numero and
    ''' oNumero "A7" give the command "invoices?&amp;invoice_number_contains=A7".
    ''' </summary>
    Public Shared Function getTransacciones(oConfig As CydeTra.cConfig, oTran As cTransaccion) As cRoot
        Dim sC As String = "invoices?"
        Dim sFld As String = zDecrypt("Igmn")
        Select Case oTran.Tipo
            Case "D" : sC = "creditnotes?" : sFld = zDecrypt("KCs=")
        End Select
        If oTran.Numero.Length > 0 Then sC &= $"{sFld}={oTran.Numero}"
        If oTran.oNumero?.Length > 0 Then sC &= $"&invoice_number_contains={oTran.oNumero}"
        Dim response = ExecuteRequest("GET", sC, True, oConfig)
        If response.StatusCode = eRestStatusCode.OK Then
            Return response.Content.toObj(Of cRoot)()
        Else
            Dim oRoot As cRoot = response.Content.toObj(Of cRoot)()
            Dim sMsg = $"Error {response.StatusCode} grabando factura: {oRoot.message}"
            App.SharedServices.TextLogger.TXTLogJson(String.Format(zDecrypt("GQIjZQXA6NDWIZ0x15DpevzwzDs4cnSFQ3KQ3VTZrLaC4en3TfZV7gEe7GPuT7zgfg=="), sMsg))
            Return New cRoot
        End If
    End Function
    ''' <summary>
    ''' Loads one document by the ERP transaction's ONumero and TipoFac, then fetches its customer
    ''' and items so that ZohoToTrans has everything in a single cRoot.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As CydeTra.cCydeTra) As CydeTra.cTransERP
        Dim oTrans = oTF.oTransERP
        Dim oConfig = oTF.oConfig
        Dim oT As cTransaccion = New cTransaccion With {.oNumero = oTrans.ONumero, .Tipo = oTrans.TipoFac}
        Dim oTransaccion = getTransacciones(oConfig, oT).invoice
        Dim oClient = getContact(oTransaccion.customer_id, oConfig)
        Dim lItems As List(Of cItem) = New List(Of cItem)()

        ' Taking distinct ids means an item repeated on several lines is fetched once. ZohoToTrans
        ' later looks up each line's item in this list by item_id.
        For Each sItem In (From i In oTransaccion.line_items Select i.item_id Distinct)
            lItems.Add(getItems(sItem, oConfig))
        Next
        Dim oZR = New cRoot With {.invoice = oTransaccion, .contact = oClient, .lItems = lItems}
        Return ZohoToTrans(oZR, oConfig.CodPais)
    End Function
    ''' <summary>
    ''' Maps the assembled cRoot onto a cTransERP header, one cItemTrans per line with its cTax
    ''' records, and a client. The lines and taxes share NumeroD and NroLinea.
    ''' </summary>
    Public Shared Function ZohoToTrans(oRoot As cRoot, sCodPais As String) As CydeTra.cTransERP
        Dim oDato = oRoot.invoice
        Dim oClient = oRoot.contact
        Dim lItems = oRoot.lItems
        Dim sTipo = oDato.type
        Dim sNumero = oDato.trans_number.stSoloNumero()
        Dim oTrans As New CydeTra.cTransERP
        '---------leer los descuentos
        Dim sNotas As String = ""
        ' Removes the pattern matches and quotes from the notes text, then splits it into chunks
        ' of up to 60 characters that fill Notas1 to Notas10.
        Dim lNotas = Regex.Replace(sNotas, zDecrypt("ybjBJO4Szh5ilHHnudohTj/4wXQPB20DamnJI6bc"), "").deleteQuotes().SplitXChar(60).ToList()
        '---------
        With oTrans
            .ONumero = oDato.trans_id
            .CodSucu = zDecrypt("LTJn")
            .TipoFac = sTipo
            .NumeroD = sNumero
            .FechaE = oDato.date
            .ID3 = ""
            .Descrip = oClient.contact_name
            .Direc1 = ""
            .Telef = ""
            .NroCtrol = ""
            .NumeroR = ""
            .Monto = oDato.sub_total
            ' Breakdown amounts are not taken from the document and are set to zero. Only the
            ' subtotal, tax total and total are copied.
            .MontoItems = 0
            .MontoItemsOri = 0
            .Descuentos = 0
            .TGravable = 0
            .TExento = 0
            .MontoImp = oDato.tax_total
            .RetenIVA = 0
            .Fletes = 0
            .MtoTotal = oDato.total
            .CodClie = oDato.customer_id
            .CodUsua = oDato.created_by_id
            .CodVend = zDecrypt("KiRiQjN+Pw==")
            .DescVend = zDecrypt("KiRiQjN+Pw==")
            .CancelE = 0
            .Contado = 0
            .Credito = 0
            .CodEsta = zDecrypt("KiRiQjN+Pw==")
            .Notas1 = lNotas.lGetValue(0)
            .Notas2 = lNotas.lGetValue(1)
            .Notas3 = lNotas.lGetValue(2)
            .Notas4 = lNotas.lGetValue(3)
            .Notas5 = lNotas.lGetValue(4)
            .Notas6 = lNotas.lGetValue(5)
            .Notas7 = lNotas.lGetValue(6)
            .Notas8 = lNotas.lGetValue(7)
            .Notas9 = lNotas.lGetValue(8)
            .Notas10 = lNotas.lGetValue(9)
        End With
        Dim lItemT As New List(Of CydeTra.cItemTrans)
        Dim lTaxes As New List(Of CydeTra.cTax)
        ' A 1-based line counter. Each line item and its tax records carry the same value, which
        ' links them.
        Dim n As Integer = 0
        Dim lTaxItems As New List(Of CydeTra.cTax)
        For Each item In oDato.line_items
            n += 1
            Dim oIT As New CydeTra.cItemTrans
            Dim _itemId = item.item_id
            Dim sNombre = item.Name
            ' The item name is split into pieces of up to 40 characters. The first nine fill
            ' Descrip1 to Descrip9, and Descrip10 receives the fetched item's purchase
            ' description.
            Dim aNombre = sNombre.SplitXChar(40).ToList()
            Dim sND = (From i In lItems Where i.item_id = _itemId).FirstOrDefault.purchase_description
            ' Precio keeps four decimals while PriceO keeps the raw rate; for example, a rate of
            ' 12.345678 gives 12.3457.
            Dim nOPrecio = Math.Round(item.Rate, 4)
            Dim nDescuento As Decimal = 0
            With oIT
                .TipoFac = sTipo
                .Numerod = sNumero
                .CodItem = _itemId
                .Descrip1 = aNombre.lGetValue(0)
                .Descrip2 = aNombre.lGetValue(1)
                .Descrip3 = aNombre.lGetValue(2)
                .Descrip4 = aNombre.lGetValue(3)
                .Descrip5 = aNombre.lGetValue(4)
                .Descrip6 = aNombre.lGetValue(5)
                .Descrip7 = aNombre.lGetValue(6)
                .Descrip8 = aNombre.lGetValue(7)
                .Descrip9 = aNombre.lGetValue(8)
                .Descrip10 = sND
                .Cantidad = item.quantity
                .Precio = nOPrecio
                .PriceO = item.Rate
                .Descuento = nDescuento
                .NroLinea = n
                ' A zero tax percentage marks the line as exempt (Si, Exento); for example, 16
                ' gives No and Gravable.
                .EsExento = If(item.tax_percentage <> 0, CydeTra.cCydeTra.eSiNo.No, CydeTra.cCydeTra.eSiNo.Si)
                .TipoIVA = If(item.tax_percentage = 0, CydeTra.cCydeTra.eTipoIVA.Exento, CydeTra.cCydeTra.eTipoIVA.Gravable)
            End With
            If item.line_item_taxes.Count > 0 Then

                ' Each tax entry produces its own cTax. Its code, type, base and percentage are
                ' also copied onto the line, so a line with several taxes keeps the values of the
                ' last one.
                For Each tx In item.line_item_taxes
                    Dim nImpuesto As Decimal = tx.tax_amount
                    Dim iTipoIVA As Integer = CydeTra.cCydeTra.eTipoIVA.Gravable
                    Dim sCodImp = zDecrypt("Kz4=")

                    If iTipoIVA >= 0 Then
                        Dim oTax As New CydeTra.cTax
                        With oTax
                            .CodSucu = zDecrypt("LTJn")
                            .TipoFac = sTipo
                            .NumeroD = sNumero
                            .NroLinea = n
                            .CodItem = _itemId
                            .CodTaxs = sCodImp
                            .Monto = nImpuesto
                            .MtoTax = item.tax_percentage
                            .TGravable = item.bcy_rate
                            .EsReten = CydeTra.cCydeTra.eSiNo.No
                            .TipoIVA = iTipoIVA
                            .EsPorct = CydeTra.cCydeTra.eSiNo.Si
                        End With
                        lTaxItems.Add(oTax)
                        With oIT
                            .CodTaxs = oTax.CodTaxs
                            .TipoIVA = oTax.TipoIVA
                            .TGravable = oTax.TGravable
                            .MtoTax = oTax.MtoTax
                        End With
                    End If
                Next
            End If
            ' The line is added whether or not it had taxes, so lItemT has one entry per line
            ' item, in document order.
            lItemT.Add(oIT)

        Next
        oTrans.lItemsTrans = lItemT
        oTrans.lItemsTax = lTaxItems
        Dim oCliente As New CydeTra.cClient
        With oCliente
            .CodClie = oClient.contact_id
            .Descrip = oClient.contact_name
            .ID3 = oClient.designation
            .DescripExt = ""
            .Direc1 = oClient.billing_address?.address
            .Direc2 = oClient.billing_address?.street2
            .Email = oClient.email
            .Telef = oClient.phone
        End With
        ' The contact's data is passed with the country code to DatosFiscalCliente.getDatos, and
        ' the client object that call returns is the one stored on the transaction.
        oTrans.oClient = DatosFiscalCliente.getDatos(sCodPais, oCliente)
        ' Credit notes get an empty reference object with a blank HaciendaRespuesta.
        If sTipo = "D" Then
            oTrans.oReferencia = New CydeTra.cReferencia With {.HaciendaRespuesta = ""}
        End If
        Return oTrans
    End Function


End Class
