' Reads invoices, credit memos, customers, company data, items and tax codes and rates from the
' QBO API and turns them into the program's cTransERP transactions with item, tax and payment
' lists. Every read goes through doCallAPIQBO, which makes sure a bearer token is cached in the
' shared oDataTotalAppAuth and builds a gateway URL from the realm id in the configuration. It
' returns a cRestResponse whose Content has already been rewritten, and callers deserialize that
' into the nested c* classes. getEncabezados lists document headers through getlFact, getlNC and
' QBOtoLTrans. ObtenerDatos fetches one document with its customer and tax tables, bundles them in
' a cTranResponse and hands it to QBOToTran, which walks the lines through loadDataItemGrupo and
' loadDataItemGrupoSub. Most failures are logged and turned into empty objects or lists rather
' than exceptions.
Imports RestSharp
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports TalteRex.Extensiones.Extensiones
Imports CydeTra
Imports CydeTra.Extensiones

''' <summary>
''' Every member is Shared, so all callers share one token cache and one set of credentials. The
''' nested classes mirror the JSON the API returns, and Newtonsoft leaves any property absent from a
''' response at its default value of Nothing, 0 or False.
''' </summary>
Public Class ADAPIQBO
    ' Branch and station codes of the QBO documents, their TipoFac (invoice, credit memo) and the search by
    ' DocNumber kind of getlFact/getlNC.
    Private Const sCS As String = "00001"
    Private Const sCodETF As String = "QBO"
    ''' <summary>
    ''' These "F" and "D" values are what getEncabezados passes to SpoolerQueries.getUltimoONumero,
    ''' what getTranERP switches on, and what QBOtoLTrans and QBOToTran write into TipoFac.
    ''' </summary>
    Private Const sTipoFAC As String = "F"
    Private Const sTipoND As String = "D"
    Private Const sTipoDF As String = "DF"

    ''' <summary>
    ''' doCallAPIQBO fetches a new token set while access_token is Nothing or empty. A failed fetch
    ''' stores an empty string, so the next call fetches again.
    ''' </summary>
    Private Shared oDataTotalAppAuth As New cDataTotalAppAuth
    ''' <summary>
    ''' sCliente_id goes into the authorization URL as client_id. sIntegracion_id and sClient_Secret
    ''' form the Basic-auth pair of the refresh call and are also packed into the state of
    ''' postAuthorizationApp. The last two are typed Object and go through CStr where a string is
    ''' required.
    ''' </summary>
    Private Shared sCliente_id As String = "YOUR_CLIENT_ID"
    Private Shared sIntegracion_id As Object = "YOUR_INTEGRATION_ID"
    Private Shared sClient_Secret As Object = "YOUR_CLIENT_SECRET"


    ''' <summary>
    ''' Shape of the single-customer read. getClientBase reads Customer for the display name, id,
    ''' e-mail and the Fax number used for fiscal data.
    ''' </summary>
    Public Class cCliente
        Public Property Customer As cCustomer

        Public Property time As Date

        Public Property fault As cFault

    End Class
    Public Class cCustomer

        Public Property Taxable As Boolean
        Public Property BillAddr As cBilladdr
        Public Property Job As Boolean
        Public Property BillWithParent As Boolean
        Public Property Balance As Decimal
        Public Property BalanceWithJobs As Decimal
        Public Property CurrencyRef As cCurrencyref
        Public Property PreferredDeliveryMethod As String
        Public Property PrimaryTaxIdentifier As String
        Public Property domain As String
        Public Property sparse As Boolean
        Public Property Id As String
        Public Property SyncToken As String
        Public Property MetaData As cMetadata
        Public Property GivenName As String
        Public Property FamilyName As String
        Public Property FullyQualifiedName As String
        Public Property DisplayName As String
        Public Property PrintOnCheckName As String
        Public Property Active As Boolean
        Public Property PrimaryPhone As cPrimaryphone
        Public Property Fax As cFax
        Public Property PrimaryEmailAddr As cPrimaryemailaddr

    End Class
    Public Class cBilladdr

        Public Property Id As String
        Public Property Line1 As String
        Public Property City As String
        Public Property CountrySubDivisionCode As String
        Public Property PostalCode As String
        Public Property Lat As String
        Public Property [Long] As String
    End Class

    Public Class cCurrencyref
        Public Property value As String
        Public Property name As String
    End Class
    Public Class cMetadata

        Public Property CreateTime As Date
        Public Property LastUpdatedTime As Date
    End Class
    Public Class cPrimaryphone
        Public Property FreeFormNumber As String

        ''' <summary>
        ''' Keeps the second space-separated token when there is more than one, e.g. "+1 2345" gives
        ''' "2345", and keeps the whole text when there is no space. A missing number yields ten
        ''' zeros.
        ''' </summary>
        Public ReadOnly Property sNumero As String
            Get
                If FreeFormNumber IsNot Nothing Then
                    Dim nros = FreeFormNumber.Split(" ")
                    Return If(nros.Length > 1, nros(1), nros(0))
                Else
                    Return "0000000000"
                End If
            End Get
        End Property

    End Class
    Public Class cFax
        Public Property FreeFormNumber As String
    End Class
    Public Class cPrimaryemailaddr
        Public Property Address As String
    End Class


    ''' <summary>
    ''' Envelope of the companyinfo read; getCompanyinfo returns only its CompanyInfo.
    ''' </summary>
    Public Class cRootCompanyinfo
        Public Property CompanyInfo As cCompanyinfo
        Public Property time As Date
    End Class

    Public Class cCompanyinfo

        Public Property CompanyName As String
        Public Property EmployerId As String
        Public Property PrimaryPhone As cPrimaryphone
        Public Property Email As cEmail
    End Class
    Public Class cEmail

        Public Property Address As String
    End Class
    Public Class Lastmodifiedbyref
        Public Property value As String
    End Class

    Public Class Currencyref
        Public Property value As String
        Public Property name As String
    End Class
    Public Class cTxntaxdetail
        Public Property TotalTax As Decimal
    End Class

    Public Class cCustomerref
        Public Property value As String
        Public Property name As String
    End Class
    Public Class cShipaddr
        Public Property Id As String
        Public Property Line1 As String
        Public Property City As String
        Public Property CountrySubDivisionCode As String
        Public Property PostalCode As String
        Public Property Lat As String
        Public Property [Long] As String
    End Class

    Public Class cBillemail
        Public Property Address As String
    End Class
    Public Class cBillemailcc
        Public Property Address As String
    End Class

    Public Class cBillemailbcc
        Public Property Address As String
    End Class

    Public Class cCustomfield
        Public Property DefinitionId As String
        Public Property Name As String
        Public Property Type As String
        Public Property StringValue As String
    End Class

    ''' <summary>
    ''' One invoice or credit-memo line. QBOToTran dispatches on the DetailType string, not on which
    ''' detail object is filled. A GroupLineDetail carries its own nested cLine list, which
    ''' loadDataItemGrupo walks.
    ''' </summary>
    Public Class cLine
        Public Property Id As String
        Public Property LineNum As Integer
        Public Property Description As String
        Public Property Amount As Decimal
        Public Property DetailType As String
        ''' <summary>
        ''' loadDataItemGrupoSub dereferences SalesItemLineDetail without a null check, so every
        ''' line routed there must carry it.
        ''' </summary>
        Public Property SalesItemLineDetail As cSalesitemlinedetail
        Public Property GroupLineDetail As cGrouplinedetail
        Public Property SubTotalLineDetail As cSubtotallinedetail
        Public Property DescriptionLineDetail As cDescriptionlinedetail
    End Class

    Public Class cSalesitemlinedetail
        Public Property ItemRef As cItemref
        Public Property UnitPrice As Decimal
        Public Property Qty As Decimal
        Public Property ItemAccountRef As cItemaccountref
        Public Property TaxCodeRef As cTaxcoderef
    End Class

    Public Class cGrouplinedetail
        Public Property GroupItemRef As cGroupitemref
        Public Property Quantity As Integer
        Public Property Line As List(Of cLine)

    End Class

    Public Class cItemref
        Public Property value As String
        Public Property name As String
    End Class

    Public Class cGroupitemref
        Public Property value As String
        Public Property name As String
    End Class

    Public Class cItemaccountref
        Public Property value As String
        Public Property name As String
    End Class

    Public Class cTaxcoderef
        Public Property value As String
    End Class

    ''' <summary>
    ''' These two carry no properties; lines of these kinds are told apart only by DetailType.
    ''' </summary>
    Public Class cSubtotallinedetail
    End Class
    Public Class cDescriptionlinedetail
    End Class
    Public Class cCustomermemo
        Public Property value As String
    End Class
    ''' <summary>
    ''' Error part of the response shapes. The getters here branch on StatusCode and never read it.
    ''' </summary>
    Public Class cFault
        Public Property [error] As cError
        Public Property type As String
    End Class
    Public Class cError
        Public Property message As String
        Public Property detail As String
        Public Property code As String
        Public Property element As Object
    End Class
    Public Class cCreditmemo

        Public Property RemainingCredit As Decimal
        Public Property domain As String
        Public Property sparse As Boolean
        Public Property Id As String
        Public Property SyncToken As String
        Public Property MetaData As cMetadata
        ''' <summary>
        ''' QBOToTran looks in this list for the entry named "PO Number" to fill OrdenC. Only the
        ''' invoice's copy is read there.
        ''' </summary>
        Public Property CustomField As List(Of cCustomfield)
        Public Property DocNumber As String
        Public Property TxnDate As String
        Public Property CurrencyRef As cCurrencyref
        Public Property Line As List(Of cLine)
        Public Property TxnTaxDetail As cTxntaxdetail
        Public Property CustomerRef As cCustomerref
        Public Property CustomerMemo As cCustomermemo
        Public Property TotalAmt As Decimal

        Public Property ApplyTaxAfterDiscount As Boolean

        Public Property PrintStatus As String
        Public Property EmailStatus As String
        Public Property Balance As Decimal
        Public Property BillAddr As cBilladdr
        Public Property ShipAddr As cShipaddr
        Public Property BillEmail As cBillemail


    End Class

    Public Class cInvoice
        Public Property AllowIPNPayment As Boolean
        Public Property AllowOnlinePayment As Boolean
        Public Property AllowOnlineCreditCardPayment As Boolean
        Public Property AllowOnlineACHPayment As Boolean
        Public Property domain As String
        Public Property sparse As Boolean
        Public Property Id As String
        Public Property SyncToken As String
        Public Property MetaData As cMetadata
        Public Property CustomField As List(Of cCustomfield)
        Public Property DocNumber As String
        Public Property TxnDate As String
        Public Property CurrencyRef As cCurrencyref
        Public Property LinkedTxn As List(Of Object)
        Public Property Line As List(Of cLine)
        Public Property TxnTaxDetail As cTxntaxdetail
        Public Property CustomerRef As cCustomerref
        Public Property BillAddr As cBilladdr
        Public Property ShipAddr As cShipaddr
        Public Property FreeFormAddress As Boolean
        Public Property DueDate As String
        Public Property TotalAmt As Decimal
        Public Property ApplyTaxAfterDiscount As Boolean

        Public Property PrintStatus As String
        Public Property EmailStatus As String
        Public Property BillEmail As cBillemail
        Public Property BillEmailCc As cBillemailcc
        Public Property BillEmailBcc As cBillemailbcc
        Public Property CustomerMemo As cCustomermemo
        Public Property Balance As Decimal

    End Class
    Public Class cItem


        Public Property Name As String
        Public Property Description As String
        Public Property Active As Boolean
        Public Property SubItem As Boolean
        Public Property ParentRef As cParentref
        Public Property Level As Integer
        Public Property FullyQualifiedName As String
        Public Property Taxable As Boolean
        Public Property UnitPrice As Decimal
        Public Property Type As String
        Public Property IncomeAccountRef As cIncomeaccountref
        Public Property PurchaseCost As Decimal
        Public Property TrackQtyOnHand As Boolean
        Public Property domain As String
        Public Property sparse As Boolean
        Public Property Id As String
        Public Property SyncToken As String
        Public Property MetaData As cMetadata

    End Class
    Public Class cParentref

        Public Property value As String
        Public Property name As String
    End Class


    Public Class cIncomeaccountref

        Public Property value As String
        Public Property name As String
    End Class



    ''' <summary>
    ''' Envelope of every query call. Of the lists in QueryResponse only the one for the queried
    ''' entity is filled and the others stay Nothing, which is why QBOtoLTrans tests both of its
    ''' inputs for Nothing.
    ''' </summary>
    Public Class cQryR
        Public Property QueryResponse As cQueryresponse
        Public Property time As Date
        Public Property fault As cFault
    End Class
    Public Class cQueryresponse
        Public Property Invoice As List(Of cInvoice)
        Public Property CreditMemo As List(Of cCreditmemo)
        Public Property Item As List(Of cItem)
        Public Property TaxCode As List(Of cTaxcode)
        Public Property TaxRate As List(Of cTaxRate)
        Public Property startPosition As Integer
        Public Property maxResults As Integer
        Public Property totalCount As Integer
    End Class
    ''' <summary>
    ''' Used in two ways: as the target for deserializing single-document reads, and as an in-memory
    ''' bundle that ObtenerDatos fills by hand with the invoice, the customer and the tax tables for
    ''' QBOToTran.
    ''' </summary>
    Public Class cTranResponse
        Public Property Invoice As cInvoice
        Public Property CreditMemo As cCreditmemo
        Public Property Item As cItem
        Public Property TaxCode As List(Of cTaxcode)
        Public Property TaxRate As List(Of cTaxRate)
        Public Property Cliente As cCliente
    End Class

    ''' <summary>
    ''' Envelope returned by the first token fetch. The refresh call is deserialized straight into
    ''' cDataTotalAppAuth, without this wrapper.
    ''' </summary>
    Public Class cRespTotalAppAuth
        Public Property errorCode As Integer

        Public Property message As String
        Public Property data As cDataTotalAppAuth
    End Class
    Public Class cDataTotalAppAuth
        Public Property x_refresh_token_expires_in As Integer
        Public Property refresh_token As String
        Public Property access_token As String
        Public Property token_type As String
        Public Property expires_in As Integer

        ''' <summary>
        ''' Not read in this class; both token fetchers set it to an empty string on their failure
        ''' path.
        ''' </summary>
        Public Property Mensaje As String

        ''' <summary>
        ''' Not part of the JSON. A successful fetch sets it to Now plus expires_in seconds, so 3600
        ''' gives one hour from the moment of the fetch. doCallAPIQBO tests only access_token, never
        ''' this date.
        ''' </summary>
        Public Property DateExpires As Date
    End Class

    ''' <summary>
    ''' loadDataItemGrupoSub matches a line's TaxCodeRef.value against Id, then follows the first
    ''' SalesTaxRateList entry to a cTaxRate.
    ''' </summary>
    Public Class cTaxcode
        Public Property Name As String
        Public Property Description As String
        Public Property Active As Boolean
        Public Property Taxable As Boolean
        Public Property TaxGroup As Boolean
        Public Property SalesTaxRateList As cSalestaxratelist
        Public Property PurchaseTaxRateList As cPurchasetaxratelist
        Public Property domain As String
        Public Property sparse As Boolean
        Public Property Id As String
        Public Property SyncToken As String
        Public Property MetaData As cMetadata

    End Class
    Public Class cSalestaxratelist
        Public Property TaxRateDetail As List(Of cTaxratedetail)
    End Class
    Public Class cTaxratedetail
        Public Property TaxRateRef As cTaxrateref
        Public Property TaxTypeApplicable As String
        Public Property TaxOrder As Integer
    End Class
    Public Class cTaxrateref
        Public Property value As String
        Public Property name As String
    End Class
    Public Class cPurchasetaxratelist
        Public Property TaxRateDetail As List(Of cTaxratedetail)
    End Class
    ''' <summary>
    ''' RateValue is what loadDataItemGrupoSub copies into MtoTax; when no rate is found, the line
    ''' is treated as exempt.
    ''' </summary>
    Public Class cTaxRate
        Public Property Name As String
        Public Property Description As String
        Public Property Active As Boolean
        Public Property RateValue As Decimal
        Public Property SpecialTaxType As String
        Public Property domain As String
        Public Property sparse As Boolean
        Public Property Id As String
        Public Property SyncToken As String
        Public Property DisplayType As String

    End Class

    ''' <summary>
    ''' sTipo picks the endpoint and, for query kinds, the POST body. oBusq is an id or a prepared
    ''' query fragment. A Catch turns any exception into StatusCode 0, so each caller's OK test
    ''' fails and it returns an empty result.
    ''' </summary>
    Private Shared Function doCallAPIQBO(sTipo As String, oBusq As Object, oConfig As cConfig) As cRestResponse

        ' A Nothing or empty token triggers a fresh fetch before each call. The first call of the
        ' process always fetches, and so does the first call after postAuthorizationApp resets the
        ' cache.
        If String.IsNullOrEmpty(oDataTotalAppAuth.access_token) Then
            oDataTotalAppAuth = ObtenerTokenAutorizacionUsuario()
        End If
        Dim token As String = oDataTotalAppAuth.access_token

        ' The first credential entry holds the realm in the form "RealmID=<id>", and only the id
        ' is kept, e.g. "RealmID=123" becomes "123".
        Dim sRealm As String = Regex.Replace(oConfig.oOtraFuenteDatos.Credenciales(0), "RealmID\=", "")
        Dim Metodo As String = ""
        Dim sParam As String = ""
        ' With needle and replacement both "Quantity", the Replace applied to the content changes
        ' nothing. Only the credit-memo case sets a different pair.
        Dim adding_needle = "Quantity"
        Dim element_value = "Quantity"
        ' Only the query cases assign this. The others leave it at the zero value of RestSharp's
        ' Method enum, which is GET.
        Dim oMethod As Method
        ' sTipo must equal one of these embedded values. A value that matches none leaves Metodo
        ' and sParam empty, yet the request is still sent.
        Select Case sTipo
            Case App.EmbeddedStrings.ReadString(137656)
                Metodo = String.Format("companyinfo", sRealm)

            Case App.EmbeddedStrings.ReadString(137671)
                ' A single-entity read puts the id into the path, e.g. oBusq 45 gives
                ' "customer/45".
                Metodo = String.Format("customer/{0}", oBusq)

            Case App.EmbeddedStrings.ReadString(137686)
                Metodo = "query"
                ' The body is an embedded template with oBusq inserted at {0}. getlFact and getlNC
                ' pass an already formatted condition, so it is formatted a second time here.
                sParam = String.Format(App.EmbeddedStrings.ReadString(137878), oBusq)
                oMethod = Method.POST
            Case App.EmbeddedStrings.ReadString(137703)
                Metodo = "query"
                sParam = String.Format(App.EmbeddedStrings.ReadString(137971), oBusq)
                oMethod = Method.POST
            Case App.EmbeddedStrings.ReadString(137728)
                Metodo = String.Format("invoice/{0}", oBusq)
            Case App.EmbeddedStrings.ReadString(137743)
                Metodo = String.Format("creditmemo/{0}", oBusq)
                adding_needle = App.EmbeddedStrings.ReadString(138126)
                element_value = App.EmbeddedStrings.ReadString(128170)
            Case App.EmbeddedStrings.ReadString(137764)
                Metodo = "query"
                sParam = String.Format(App.EmbeddedStrings.ReadString(138147), oBusq)
                oMethod = Method.POST
            Case App.EmbeddedStrings.ReadString(137775)
                Metodo = "query"
                ' Tax codes and tax rates use a fixed query, which is why getTaxCode and
                ' getTaxRate pass an empty oBusq.
                sParam = App.EmbeddedStrings.ReadString(138250)
                oMethod = Method.POST
            Case App.EmbeddedStrings.ReadString(137790)
                Metodo = "query"
                sParam = App.EmbeddedStrings.ReadString(138323)
                oMethod = Method.POST
        End Select


        ' This sets a process-wide property, so it also affects every other connection the process
        ' opens from now on.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11
        ' The two-argument If falls back to the default only when the setting is absent. An empty
        ' string in the configuration is used as it is.
        Dim sBaseUrl = If(System.Configuration.ConfigurationManager.AppSettings("QBO.GatewayUrl"), "https://qbo-gateway.example/query/CompanyId")
        ' Realm and path travel as query-string values. With realm 123 and a customer read, the
        ' URL becomes "<base>/?environment=123&q=customer/45".
        Dim sParametros = String.Format("?environment={0}&q={1}", sRealm, Metodo)
        Dim _client = New RestClient(String.Format("{0}/{1}", sBaseUrl, sParametros))
        _client.Timeout = -1

        _client.UserAgent = "TotalAppEC"

        Dim request As New RestRequest(oMethod)
        request.AddHeader(App.EmbeddedStrings.ReadString(109897), App.EmbeddedStrings.ReadString(109924))
        request.AddHeader("Accept", "application/json")
        request.AddHeader("Content-Type", "application/json")
        request.AddHeader("Authorization", String.Format("Bearer {0}", token))

        ' Only query calls carry a body, which holds the query text in sParam.
        If Metodo = "query" Then
            request.AddParameter("application/Json", sParam, ParameterType.RequestBody)
        End If

        Dim response As IRestResponse

        Try
            response = _client.Execute(request)
            ' A rejected or invalid token makes the code refresh it and store the result for the
            ' next call. This response is still returned unchanged, so the caller sees this call
            ' fail.
            If response.Content.Contains("AuthenticationFailed") Or response.Content.Contains("Token signature validation failed") Then
                oDataTotalAppAuth = ObtenerTokenAutorizacionUsuario_RTOKEN()
            ElseIf response.Content.Contains("ApplicationAuthorizationFailed") Then
                ' A failure at the application level is not retried. The user is told, and
                ' SpoolerRunning is cleared so the spooling loop can stop.
                Dim dlgConfirm = MsgBox("Error de autorizacion en la Aplicacion", MsgBoxStyle.OkOnly, App.EmbeddedStrings.ReadString(138788))
                App.FiscalGlobals.SpoolerRunning = False
            ElseIf response.StatusCode = 666 Then
                Dim dlgConfirm = MsgBox("El Servicio FAT del Concentrador no está disponible", MsgBoxStyle.OkOnly, App.EmbeddedStrings.ReadString(138788))
                App.FiscalGlobals.SpoolerRunning = False
            End If

            ' With auditing on, every raw response is written to the log together with the call
            ' kind and the status code.
            If App.FiscalGlobals.AuditEnabled Then
                App.SharedServices.TextLogger.WriteTextFile(String.Format("LogTotalAppAdQBO {0} ({1}) StatusCode: {2} ", App.FiscalGlobals.ErrorLogPath, sTipo, response.StatusCode), response.Content)
            End If

            Dim olRest = New cRestResponse
            olRest.StatusCode = response.StatusCode

            ' The content passes through deleteQuotes before the Replace, so every caller
            ' deserializes the rewritten text rather than the raw body.
            olRest.Content = deleteQuotes(response.Content).Replace(adding_needle, element_value)
            olRest.StatusDescription = response.StatusDescription

            Return olRest


        Catch ex As Exception
            ' The exception message goes into both Content and StatusDescription, so the callers'
            ' log lines show it as the description.
            Return New cRestResponse With {.StatusCode = 0, .Content = ex.Message, .StatusDescription = ex.Message}
        End Try

    End Function

    ''' <summary>
    ''' Solicita la autorización de uso del programa
    ''' </summary>
    ''' <param name="sIDPrograma">Id del programa</param>
    ''' <param name="sLicencia">Licencia en la base de datos ERP</param>
    Public Shared Sub postAuthorizationApp(sIDPrograma As String, sLicencia As String)

        ' Clearing the cache makes the next doCallAPIQBO fetch new tokens, which the consent
        ' started here is meant to produce.
        oDataTotalAppAuth = New cDataTotalAppAuth
        ' The redirect is the callback URL from the configuration, or the built-in default,
        ' followed by "/" and the integration id.
        Dim url_redirect As String = String.Format(If(System.Configuration.ConfigurationManager.AppSettings("QBO.CallBackUrl"), "https://integrations.example/integrations/CallBack") & "/{0}", sIntegracion_id)

        Dim scope As String = "com.intuit.quickbooks.accounting"
        ' The state packs the program id, the licence and the integration credentials into one
        ' "Key:value." string. It is sent as Base64 of its UTF-8 bytes, so the callback can
        ' identify the installation.
        Dim state As String = String.Format("ID_Programa:{0}.Licencia:{1}.Client_id:{2}.Client_Secret:{3}", sIDPrograma, sLicencia, sIntegracion_id, sClient_Secret)
        Dim authparams As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(state))
        Dim state_encode As String = String.Format("state={0}", authparams)
        ' Placeholders are numbered out of order: {4} is the connect URL, {0} the client id, {2}
        ' the scope, {1} the redirect and {3} the "state=..." pair.
        Dim uri_request = String.Format("{4}?client_id={0}&response_type=code&scope={2}&redirect_uri={1}&{3}", sCliente_id, url_redirect, scope, state_encode, If(System.Configuration.ConfigurationManager.AppSettings("QBO.ConnectUrl"), "https://appcenter.intuit.com/connect/oauth2"))


        ' Process.Start with a URL hands it to the shell, which opens the default browser. The sub
        ' returns at once without waiting for the consent to finish.
        Dim p As Process = Process.Start(uri_request)


    End Sub

    ''' <summary>
    ''' Asks the callback service for the tokens stored for this program and licence. Any failure
    ''' returns an object with an empty access_token, so the next doCallAPIQBO tries again.
    ''' </summary>
    Private Shared Function ObtenerTokenAutorizacionUsuario() As cDataTotalAppAuth
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11
        Dim sUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("QBO.AuthorizationUrl"), "https://integrations.example:8443/integrations/multi/CallBack/QBO/authorization")
        Dim _client = New RestClient(String.Format(App.EmbeddedStrings.ReadString(124949), sUrl))
        ' The anonymous type infers the property names ID_Programa and Licencia from the members
        ' it reads; gd_64String comes from an embedded string.
        Dim oJson = New With {App.ProgramSettings.ProgramInfo.ID_Programa, App.SharedServices.LicenseResponse.Licencia, .gd_64String = App.EmbeddedStrings.ReadString(139433)}
        Dim request As New RestRequest(Method.POST)
        Dim sJson As String = ""

        request.AddHeader(App.EmbeddedStrings.ReadString(109897), App.EmbeddedStrings.ReadString(109924))
        request.AddHeader("Accept", "application/json")
        request.AddHeader("Content-Type", "application/json")
        request.AddJsonBody(oJson)
        Dim response = _client.Execute(request)
        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            Dim oResp As cRespTotalAppAuth = JsonConvert.DeserializeObject(Of cRespTotalAppAuth)(response.Content)
            ' Null propagation makes a missing data or token compare as Nothing, which If treats
            ' as false. Only a token longer than 30 characters is accepted as valid.
            If oResp.data?.access_token?.Length > 30 Then
                oResp.data.DateExpires = Now.AddSeconds(oResp.data.expires_in)

                Return oResp.data

            Else
                App.SharedServices.TextLogger.TXTLogJson(String.Format("CallbackAPI-ObtenerTokenAutorizacionUsuario: {0} ", response.Content))
            End If
        End If
        ' Reached on every failure, including after the log of the rejected body above, so a 200
        ' with an unusable token is logged twice.
        App.SharedServices.TextLogger.TXTLogJson(String.Format("CallbackAPI-ObtenerTokenAutorizacionUsuario: {0} StatusDescription: {1} ", response.StatusCode, response.StatusDescription))
        Return New cDataTotalAppAuth With {.Mensaje = "", .access_token = ""}
    End Function

    ''' <summary>
    ''' Renews the tokens with the cached refresh_token, called by doCallAPIQBO after an
    ''' authentication failure. It uses the same endpoint as the first fetch, but with Basic auth
    ''' and a form-encoded body.
    ''' </summary>
    Private Shared Function ObtenerTokenAutorizacionUsuario_RTOKEN() As cDataTotalAppAuth
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11
        Dim sUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("QBO.AuthorizationUrl"), "https://integrations.example:8443/integrations/multi/CallBack/QBO/authorization")
        Dim _client = New RestClient(String.Format(App.EmbeddedStrings.ReadString(124949), sUrl))
        _client.Authenticator = New Authenticators.HttpBasicAuthenticator(CStr(sIntegracion_id), CStr(sClient_Secret))
        Dim request As New RestRequest(Method.POST)
        Dim sJson As String = ""

        request.AddHeader("Accept", "application/json")
        request.AddHeader("Accept-Encoding", "gzip, deflate")
        request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        request.AddHeader("Host", "sandbox-quickbooks.api.intuit.com")
        ' The standard OAuth 2.0 refresh grant. It depends on refresh_token still being in
        ' oDataTotalAppAuth, so a failed earlier fetch that stored an empty object leaves nothing
        ' to send.
        request.AddParameter("grant_type", "refresh_token")
        request.AddParameter("refresh_token", oDataTotalAppAuth.refresh_token)

        Dim response = _client.Execute(request)
        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            ' Unlike the first fetch, this response is read directly as cDataTotalAppAuth, without
            ' the cRespTotalAppAuth wrapper.
            Dim oResp As cDataTotalAppAuth = JsonConvert.DeserializeObject(Of cDataTotalAppAuth)(response.Content)
            ' The same 30-character rule as the first fetch; on success, DateExpires is computed
            ' the same way.
            If oResp.access_token.Length > 30 Then
                oResp.DateExpires = Now.AddSeconds(oResp.expires_in)

                Return oResp

            Else
                App.SharedServices.TextLogger.TXTLogJson(String.Format("CallbackAPI-ObtenerTokenAutorizacionUsuario: {0} ", response.Content))
            End If
        End If
        App.SharedServices.TextLogger.TXTLogJson(String.Format("CallbackAPI-ObtenerTokenAutorizacionUsuario: {0} StatusDescription: {1} ", response.StatusCode, response.StatusDescription))
        Return New cDataTotalAppAuth With {.Mensaje = "", .access_token = ""}
    End Function
    ''' <summary>
    ''' Retorna los datos del cliente
    ''' </summary>
    ''' <param name="iCliente">Código del cliente</param>
    ''' <returns>datos del cliente</returns>
    Public Shared Function getCliente(iCliente As Long, oConfig As cConfig) As cCliente
        ' The numeric code goes into the path of the customer read. Any status other than 200
        ' yields an empty cCliente whose Customer is Nothing.
        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137671), iCliente, oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            ' toObj converts the already rewritten content into the typed envelope.
            Dim cli As cCliente = response.Content.toObj(Of cCliente)
            Return cli

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getCliente: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New cCliente
        End If


    End Function
    ''' <summary>
    ''' Retorna los datos de companyinfo
    ''' </summary>
    ''' <returns>datos de companyinfo</returns>
    Public Shared Function getCompanyinfo(oConfig As cConfig) As cCompanyinfo
        ' companyinfo needs no search value, so 0 is passed only to fill the parameter.
        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137656), 0, oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            Dim oCia As cCompanyinfo = response.Content.toObj(Of cRootCompanyinfo).CompanyInfo
            Return oCia

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getComanyInfo: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New cCompanyinfo
        End If


    End Function

    ''' <summary>
    ''' Retorna todas las facturas/devoluciones emitidas (DocNumber) 
    ''' </summary>
    ''' <returns>Retorna todas las facturas/devoluciones emitidas</returns>
    Public Shared Function getEncabezados(oConfig As cConfig, oTran As cTransaccion) As List(Of cTransERP)
        ' With an empty oTran.Numero, it lists everything after the last numbers known to the
        ' spooler for both types. Otherwise it looks up only the one document of oTran's type.
        ' Either way, both getlFact and getlNC are called, and an unset search ends there with an
        ' empty list.
        Dim nFact As Integer = 0
        Dim nDev As Integer = 0
        Dim sNumero As String = ""
        Dim sNumeroDev As String = ""


        Try
            ' A plain Object is not numeric. A search left with this value and an empty search
            ' kind hits the Case Else of getlFact or getlNC and returns an empty list without
            ' calling the API.
            Dim nFactERP = New Object
            Dim nDevERP = New Object
            If oTran.Numero.Length = 0 Then

                ' -1 is how getUltimoONumero reports a failure. Only a failed invoice lookup stops
                ' the run; a failed credit-memo lookup just leaves nDevERP unset, so no credit
                ' memos are listed.
                nFact = SpoolerQueries.getUltimoONumero(sTipoFAC, oConfig)
                If nFact <> -1 Then
                    nFactERP = nFact
                End If
                nDev = SpoolerQueries.getUltimoONumero(sTipoND, oConfig)
                If nDev <> -1 Then
                    nDevERP = nDev
                End If
                If nFact = -1 Then
                    App.FiscalGlobals.SpoolerRunning = False
                    Dim dlgConfirm = MsgBox("Error de comunicacion con QuickBooks Online", MsgBoxStyle.OkOnly, App.EmbeddedStrings.ReadString(140135))
                    Return New List(Of cTransERP)

                End If
            Else
                ' Only the search of oTran's type is set. For Tipo "F" with oNumero "" and Numero
                ' "123", sNumero becomes the embedded kind with "123", and the credit-memo side
                ' keeps "" and a plain Object.
                Select Case oTran.Tipo
                    Case sTipoFAC
                        ' A filled oNumero selects the sTipoDF search with oNumero. Otherwise the
                        ' kind from embedded string 8961 is used with Numero.
                        sNumero = If(oTran.oNumero.Length > 0, sTipoDF, App.EmbeddedStrings.ReadString(8961))
                        nFactERP = If(oTran.oNumero.Length > 0, oTran.oNumero, oTran.Numero)
                    Case sTipoND
                        sNumeroDev = If(oTran.oNumero.Length > 0, sTipoDF, App.EmbeddedStrings.ReadString(8961))
                        nDevERP = If(oTran.oNumero.Length > 0, oTran.oNumero, oTran.Numero)
                End Select

            End If

            Dim olFact = getlFact(sNumero, nFactERP, oConfig)
            Dim olNC = getlNC(sNumeroDev, nDevERP, oConfig)
            Dim lTra = QBOtoLTrans(olFact, olNC)
            ' The sort is numeric on the document id, so "10" comes after "9". A non-numeric id
            ' makes CInt throw, which the Catch turns into an empty list.
            Return (From t In lTra Order By CInt(t.ONumero) Ascending).ToList

        Catch ex As Exception
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-Data: {0} StackTrace: {1}", ex.Message, ex.StackTrace))
            Return New List(Of cTransERP)
        End Try

    End Function
    ''' <summary>
    ''' Retorna los datos de una Nota de Credito en QuickBooks
    ''' </summary>
    ''' <param name="iDev"></param>
    ''' <returns></returns>
    Public Shared Function getNC(iDev As Long, oConfig As cConfig) As cCreditmemo
        ' Reads one credit memo by id. Non-200 answers yield an empty cCreditmemo.
        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137743), iDev, oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            ' This read goes through the credit-memo case of doCallAPIQBO, the only case that sets
            ' its own Replace pair on the content before it is deserialized here.
            Dim oTrans As cCreditmemo = JsonConvert.DeserializeObject(Of cTranResponse)(response.Content).CreditMemo
            Return oTrans

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getTrans: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New cCreditmemo
        End If
    End Function
    ''' <summary>
    ''' Retorna una lista con las Notas de Crédito por buuqeda
    ''' </summary>
    ''' <param name="sTipoBusqueda"></param>
    ''' <param name="oBusqueda"></param>
    ''' <returns></returns>
    Public Shared Function getlNC(sTipoBusqueda As String, oBusqueda As Object, oConfig As cConfig) As List(Of cCreditmemo)
        ' Builds the query condition from the search kind. The two named kinds use fixed embedded
        ' templates, and any other kind treats oBusqueda as a starting number.
        Dim sParam As String = ""
        Select Case sTipoBusqueda
            Case sTipoDF
                sParam = String.Format(App.EmbeddedStrings.ReadString(140320), oBusqueda)
            Case App.EmbeddedStrings.ReadString(8961)
                sParam = String.Format(App.EmbeddedStrings.ReadString(140341), oBusqueda)
            Case Else
                ' The comparison is late-bound. "0", 0 and a plain Object all return an empty list
                ' without an API call, while 57 or "57" build the query.
                If IsNumeric(oBusqueda) AndAlso oBusqueda <> 0 Then
                    sParam = String.Format(App.EmbeddedStrings.ReadString(140376), oBusqueda)
                Else
                    Return New List(Of cCreditmemo)
                End If
        End Select

        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137703), sParam, oConfig)
        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            ' A query with no matches leaves CreditMemo as Nothing in the envelope, and that
            ' Nothing is returned as it is.
            Dim lTrans As List(Of cCreditmemo) = JsonConvert.DeserializeObject(Of cQryR)(response.Content).QueryResponse.CreditMemo
            Return lTrans

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getlCreditMemos: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New List(Of cCreditmemo)
        End If
    End Function
    Public Shared Function getTranERP(sTipo As String, iFact As Long, oConfig As cConfig) As cInvoice
        ' Invoice read by default. Only the "D" type switches to the credit-memo read, so any
        ' other sTipo fetches an invoice.
        Dim sTipoDoc As String = App.EmbeddedStrings.ReadString(137728)
        Select Case sTipo
            Case sTipoND
                sTipoDoc = App.EmbeddedStrings.ReadString(137743)
        End Select
        Dim response As cRestResponse = doCallAPIQBO(sTipoDoc, iFact, oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            ' The result is always taken from the Invoice property, so the body of either read
            ' must deserialize into that property.
            Dim cli As cInvoice = response.Content.toObj(Of cTranResponse).Invoice
            Return cli

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getTran: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New cInvoice
        End If
    End Function
    Public Shared Function getlFact(sTipoBusqueda As String, oBusqueda As Object, oConfig As cConfig) As List(Of cInvoice)
        ' Uses the same three templates and the same rules as getlNC, but runs the invoice query
        ' and reads the Invoice list.
        Dim sParam As String = ""
        Select Case sTipoBusqueda
            Case sTipoDF
                sParam = String.Format(App.EmbeddedStrings.ReadString(140320), oBusqueda)
            Case App.EmbeddedStrings.ReadString(8961)
                sParam = String.Format(App.EmbeddedStrings.ReadString(140341), oBusqueda)
            Case Else
                If IsNumeric(oBusqueda) AndAlso oBusqueda <> 0 Then
                    sParam = String.Format(App.EmbeddedStrings.ReadString(140376), oBusqueda)
                Else
                    Return New List(Of cInvoice)
                End If
        End Select

        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137686), sParam, oConfig)
        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            ' As in getlNC, a query with no matches returns Nothing rather than an empty list.
            Dim lTrans As List(Of cInvoice) = JsonConvert.DeserializeObject(Of cQryR)(response.Content).QueryResponse.Invoice
            Return lTrans

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getlFacts: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New List(Of cInvoice)
        End If
    End Function
    Public Shared Function getItems(sItems As String, oConfig As cConfig) As List(Of cItem)
        ' sItems is the value inserted into the embedded item query template.
        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137764), sItems, oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            Dim lTrans As List(Of cItem) = JsonConvert.DeserializeObject(Of cQryR)(response.Content).QueryResponse.Item
            Return lTrans

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getlItems: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New List(Of cItem)
        End If
    End Function
    Public Shared Function getTaxCode(oConfig As cConfig) As List(Of cTaxcode)
        ' The tax-code query is fixed, so the search value is empty.
        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137775), "", oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            Dim rootT As List(Of cTaxcode) = response.Content.toObj(Of cQryR)().QueryResponse.TaxCode
            Return rootT

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getTaxcode: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New List(Of cTaxcode)
        End If
    End Function
    Public Shared Function getTaxRate(oConfig As cConfig) As List(Of cTaxRate)
        ' The tax-rate query is fixed, as for tax codes.
        Dim response As cRestResponse = doCallAPIQBO(App.EmbeddedStrings.ReadString(137790), "", oConfig)

        If response.StatusCode = System.Net.HttpStatusCode.OK Then

            Dim rootT As List(Of cTaxRate) = response.Content.toObj(Of cQryR)().QueryResponse.TaxRate
            Return rootT

        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-getTaxRate: {0} StatusDescription: {1}", response.StatusCode, response.StatusDescription))
            Return New List(Of cTaxRate)
        End If
    End Function

    ''' <summary>
    ''' Retorna un objeto con los datos de la Transacción consultada
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP

        ' Builds the full transaction for one document picked from the header list. It needs
        ' oT.CodClie and oT.ONumero to be numeric, because CLng converts them before any call is
        ' made.
        Dim oT As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig
        Dim oTransRet As New cTransERP()

        ' Each of these calls runs its own API request through doCallAPIQBO, and the first one
        ' fetches a token when none is cached.
        Dim oModCliente As cCliente = getCliente(CLng(oT.CodClie), oConfig)
        Dim oModCia As cCompanyinfo = getCompanyinfo(oConfig)
        Dim oModTaxCode As List(Of cTaxcode) = getTaxCode(oConfig)
        ' Tax codes and tax rates are fetched in full, once per document, so that
        ' loadDataItemGrupoSub can resolve every line's rate locally.
        Dim oModTaxRate As List(Of cTaxRate) = getTaxRate(oConfig)

        ' ONumero holds the API id set by QBOtoLTrans, not the DocNumber.
        Dim oModTransBASE = getTranERP(oT.TipoFac, CLng(oT.ONumero), oConfig)
        Dim oModTrans = New cTranResponse With {.Invoice = oModTransBASE,
                                               .Cliente = oModCliente,
                                               .TaxCode = oModTaxCode,
                                               .TaxRate = oModTaxRate
                                                }

        ' QBOToTran reads the customer and tax tables only from this bundle, so they must be set
        ' before the call.
        oTransRet = QBOToTran(oT.TipoFac, oModTrans)
        ' With auditing on, the whole bundle is written as JSON next to the raw responses logged
        ' by doCallAPIQBO.
        If App.FiscalGlobals.AuditEnabled Then
            Dim sjson As String = oModTrans.toJson
            App.SharedServices.TextLogger.WriteTextFile(String.Format("LogTotalAppAdQBO {0}.json", App.FiscalGlobals.ErrorLogPath), sjson)
        End If

        Return oTransRet

    End Function
    Public Shared Function QBOtoLTrans(lInvoices As List(Of cInvoice), lCreditMemo As List(Of cCreditmemo)) As List(Of cTransERP)
        ' Maps query results to header rows only; amounts other than the totals, and all texts
        ' other than the customer name and address line, are fixed zeros or empty. Invoices are
        ' added first and credit memos after, and getEncabezados sorts them.
        Dim lTransRet As New List(Of cTransERP)
        If lInvoices IsNot Nothing Then
            Dim e = (From t In lInvoices
                     Select New cTransERP With {
                         .ONumero = t.Id,
                         .CodSucu = sCS,
                         .TipoFac = sTipoFAC,
                         .NumeroD = t.DocNumber,
                         .FechaE = t.MetaData.CreateTime,
                         .ID3 = "",
                         .Descrip = t.CustomerRef.name,
                         .Direc1 = t.BillAddr?.Line1,
                         .Telef = "",
                         .NroCtrol = "",
                         .NumeroR = "",
                         .Monto = t.TotalAmt,
                         .MontoItems = 0,
                         .MontoItemsOri = 0,
                         .Descuentos = 0,
                         .TGravable = 0,
                         .TExento = 0,
                         .MontoImp = 0,
                         .RetenIVA = 0,
                         .Fletes = 0,
                         .MtoTotal = t.TotalAmt,
                         .CodClie = t.CustomerRef.value,
                         .CodUsua = "",
                         .CodVend = "",
                         .CancelE = 0,
                         .Contado = 0,
                         .Credito = 0}).ToList
            lTransRet.AddRange(e)
        End If
        ' Credit memos map exactly as invoices do, but with TipoFac "D".
        If lCreditMemo IsNot Nothing Then
            Dim e = (From t In lCreditMemo
                     Select New cTransERP With {
                         .ONumero = t.Id,
                         .CodSucu = sCS,
                         .TipoFac = sTipoND,
                         .NumeroD = t.DocNumber,
                         .FechaE = t.MetaData.CreateTime,
                         .ID3 = "",
                         .Descrip = t.CustomerRef.name,
                         .Direc1 = t.BillAddr?.Line1,
                         .Telef = "",
                         .NroCtrol = "",
                         .NumeroR = "",
                         .Monto = t.TotalAmt,
                         .MontoItems = 0,
                         .MontoItemsOri = 0,
                         .Descuentos = 0,
                         .TGravable = 0,
                         .TExento = 0,
                         .MontoImp = 0,
                         .RetenIVA = 0,
                         .Fletes = 0,
                         .MtoTotal = t.TotalAmt,
                         .CodClie = t.CustomerRef.value,
                         .CodUsua = "",
                         .CodVend = "",
                         .CancelE = 0,
                         .Contado = 0,
                         .Credito = 0}).ToList
            lTransRet.AddRange(e)
        End If

        Return lTransRet
    End Function
    Public Shared Function QBOToTran(sTipoFac As String, oTranResponse As cTranResponse) As cTransERP
        ' Builds the full transaction from the bundle prepared by ObtenerDatos. The header is
        ' filled first, then items and taxes from the lines, then client data, notes, and the
        ' optional retention payment. Any exception is logged and returns an empty cTransERP.
        Dim oFact As cInvoice = oTranResponse.Invoice
        Dim oCliente As cCliente = oTranResponse.Cliente
        Dim oTaxCode As List(Of cTaxcode) = oTranResponse.TaxCode
        Dim oPayment As cPay
        Dim sNumeroDoc As String = oFact.DocNumber

        Dim oTrans As New cTransERP With {.lPays = New List(Of cPay)}

        Dim sNotas As String = ""
        Try
            ' The document's total tax; 0 when the detail is missing. It is also the per-document
            ' switch that lets loadDataItemGrupoSub mark lines as taxed.
            Dim nMontoImp = If(oFact?.TxnTaxDetail?.TotalTax, 0)
            ' The purchase order is read from the custom field named "PO Number", with "" when it
            ' is absent.
            Dim sPOrder As String = oFact.CustomField?.FirstOrDefault(Function(t) t.Name = "PO Number")?.StringValue
            If sPOrder Is Nothing Then sPOrder = ""
            With oTrans
                .CodSucu = sCS
                .TipoFac = sTipoFac
                .NumeroD = sNumeroDoc
                .FechaE = oFact.MetaData.CreateTime
                .ID3 = ""
                ' Overwritten further down with the client's display name from getClientBase.
                .Descrip = Left(oFact.CustomerRef.name, 60)
                .Direc1 = ""
                .Telef = ""
                .NroCtrol = ""
                .NumeroR = ""
                .Monto = oFact.TotalAmt
                .MontoItems = 0
                .MontoItemsOri = 0
                .Descuentos = 0
                .TGravable = 0
                .TExento = 0
                .MontoImp = nMontoImp
                .RetenIVA = 0
                .Fletes = 0
                .MtoTotal = oFact.TotalAmt
                .CodClie = Left(oFact.CustomerRef.value, 15)
                .CodUsua = ""
                .CodVend = ""
                .CancelE = 0
                .Contado = 0
                .Credito = 0

                .OrdenC = ""
                .CodEsta = sCodETF
                .ONumero = oFact.Id
                ' OrdenC is assigned twice; the later assignment, the PO number, is the one kept.
                .OrdenC = sPOrder
            End With

            'obtener lTItems y su Totales
            Dim lITrans As New List(Of cItemTrans)
            Dim lITax As New List(Of cTax)

            Dim i As Integer = 0
            ' Subtotal lines and lines whose item is named "Descuento" are skipped here. Discount
            ' lines are consumed by loadDataItemGrupoSub, which pairs each one with the line whose
            ' Id is one lower.
            For Each oL In oFact.Line.Where(Function(x) x.DetailType <> "SubTotalLineDetail").Where(Function(x) If(x.SalesItemLineDetail?.ItemRef?.name, "") <> "Descuento")
                ' Numbering continues after every item already added. If a group added a header
                ' and two children, the next line gets number 4.
                i = lITrans.Count + 1

                Select Case oL.DetailType

                    Case "GroupLineDetail"

                        ' Group items expand into a header entry plus one entry per child, all
                        ' numbered consecutively from i.
                        Dim oRes = loadDataItemGrupo(i, sTipoFac, sNumeroDoc, nMontoImp, oL, oTranResponse, oFact.Line)
                        lITrans.AddRange(oRes.lItemsTrans)
                        lITax.AddRange(oRes.lItemsTax)
                    Case "DiscountLineDetail"
                        ' A document-level discount is stored as its amount. If there are several,
                        ' the last one wins.
                        oTrans.Descuentos = oL.Amount

                    Case "DescriptionOnly"
                        ' Description-only lines add no item. Their text is joined, without
                        ' separators, to the start of the notes.
                        sNotas = sNotas & oL.Description
                    Case Else
                        ' Every other line kind is treated as a sales item. The full line list is
                        ' passed so that its discount partner can be found.
                        Dim oRes = loadDataItemGrupoSub(i, sTipoFac, sNumeroDoc, nMontoImp, oL, oTranResponse, oFact.Line)
                        lITrans.AddRange(oRes.lItemsTrans)
                        lITax.AddRange(oRes.lItemsTax)
                End Select

            Next

            oTrans.lItemsTrans = lITrans
            oTrans.lItemsTax = lITax

            'Cargar info de cLIente
            oTrans.oClient = getClientBase(oFact, oCliente)
            ' The client's display name and ID3 replace the header values set above.
            oTrans.Descrip = oTrans.oClient.Descrip
            oTrans.ID3 = oTrans.oClient.ID3

            ' Notes are the description-only texts, an embedded separator and the customer memo.
            ' They are split with SplitXChar(60), and only pieces 0 to 8 go into Notas1 to Notas9.
            Dim lNotas = (sNotas & App.EmbeddedStrings.ReadString(141002) & oFact.CustomerMemo?.value).SplitXChar(60).ToList

            With oTrans
                .Notas1 = deleteQuotes(lNotas.lGetValue(0))
                .Notas2 = deleteQuotes(lNotas.lGetValue(1))
                .Notas3 = deleteQuotes(lNotas.lGetValue(2))
                .Notas4 = deleteQuotes(lNotas.lGetValue(3))
                .Notas5 = deleteQuotes(lNotas.lGetValue(4))
                .Notas6 = deleteQuotes(lNotas.lGetValue(5))
                .Notas7 = deleteQuotes(lNotas.lGetValue(6))
                .Notas8 = deleteQuotes(lNotas.lGetValue(7))
                .Notas9 = deleteQuotes(lNotas.lGetValue(8))
                ' Notas10 always carries the API id.
                .Notas10 = String.Format("TransId: {0}", oFact.Id)
            End With

            'Casos Especiales Si existe Nota de Credito en ERP
            If sTipoFac = sTipoND Then
                oTrans.oReferencia = New cReferencia With {.HaciendaRespuesta = ""}
            End If
            'Casos Especiales IVA retenido
            If oTrans.MontoImp > 0 AndAlso oTrans?.oClient?.InfoAdd?.Contains("PWO") Then
                Dim nPRet As String = oTrans.oClient.getValueInfoAdd("{0}PWO")
                ' The retention value read from InfoAdd and the tax amount go to FiscalCatalog,
                ' and only a non-Nothing result is added as a payment.
                oPayment = FiscalCatalog.getRetencionImpuestoPAN(nPRet, oTrans.MontoImp)
                If oPayment IsNot Nothing Then
                    oTrans.lPays.Add(oPayment)
                End If
            End If
        Catch ex As Exception
            App.SharedServices.TextLogger.TXTLogJson(String.Format("QBO-toTran: {0} StackTrace: {1}", ex.Message, ex.StackTrace))
            Return New cTransERP
        End Try

        Return oTrans

    End Function

    ''' <summary>
    ''' Expands one group line: a header item first, then each child as a sales item through
    ''' loadDataItemGrupoSub, numbered upward from nNumLinea. Only the children can produce tax
    ''' entries.
    ''' </summary>
    Private Shared Function loadDataItemGrupo(ByVal nNumLinea As Integer, ByVal sTipoFac As String, ByVal sNumeroDoc As String, ByVal nMontoImp As Decimal, oL As cLine, oInvoice As cTranResponse, lLines As List(Of cLine)) As cTransERP
        Dim oTrans As New cTransERP
        Dim lITrans As New List(Of cItemTrans)
        Dim lITax As New List(Of cTax)

        Dim sDes = oL.Description
        ' A missing description gets a fixed text, so the split below always has input.
        If sDes Is Nothing Then sDes = "Se obvia descripcion"
        Dim lDes As List(Of String) = sDes.SplitXChar(40).ToList
        ' The code is cut to 15 characters before dots and hyphens are removed, so "AB-12.3"
        ' becomes "AB123" and the result can be shorter than 15. An item reference with a name is
        ' required by the unit lookup below.
        Dim sItem As String = Regex.Replace(Left(oL.GroupLineDetail.GroupItemRef?.value, 15), "\.|\-", "")
        Dim sUnidad As String = ""
        ' The unit is the first word after the first hyphen of the item name: "Widget-KG box"
        ' gives "KG". A name without a hyphen leaves it empty.
        Dim div = oL.GroupLineDetail.GroupItemRef?.name.Split("-")

        If div.Count > 1 Then
            sUnidad = Right(Split(div(1), " ")(0), 40)
        End If

        Dim oItem As New cItemTrans
        With oItem
            .TipoFac = sTipoFac
            .Numerod = sNumeroDoc
            .CodItem = sItem
            .Descrip1 = deleteQuotes(lGetValue(lDes, 0))
            .Descrip2 = deleteQuotes(lGetValue(lDes, 1))
            .Descrip3 = deleteQuotes(lGetValue(lDes, 2))
            .Descrip4 = deleteQuotes(lGetValue(lDes, 3))
            .Descrip5 = deleteQuotes(lGetValue(lDes, 4))
            .Descrip6 = deleteQuotes(lGetValue(lDes, 5))
            .Descrip7 = deleteQuotes(lGetValue(lDes, 6))
            .Descrip8 = deleteQuotes(lGetValue(lDes, 7))
            .Descrip9 = deleteQuotes(lGetValue(lDes, 8))
            .Descrip10 = sUnidad
            ' The group header carries no quantity and no tax. It records the group amount as a
            ' positive price and is flagged exempt.
            .Cantidad = 0
            .Precio = Math.Abs(oL.Amount)
            .Descuento = 0
            .NroLinea = nNumLinea
            .EsExento = 1
            .TipoIVA = 0
        End With
        lITrans.Add(oItem)

        'Obtener lista de items asociados a este

        For Each oLNext In oL.GroupLineDetail.Line.Where(Function(x) If(x.SalesItemLineDetail?.ItemRef?.name, "") <> "Descuento")
            ' Children take the numbers right after the header: with nNumLinea 3, they become 4, 5
            ' and so on.
            nNumLinea += 1
            ' Children look for their discount among their sibling lines in the group.
            Dim oRes = loadDataItemGrupoSub(nNumLinea, sTipoFac, sNumeroDoc, nMontoImp, oLNext, oInvoice, oL.GroupLineDetail.Line)
            lITrans.AddRange(oRes.lItemsTrans)
            lITax.AddRange(oRes.lItemsTax)
        Next
        ' Returns the lists inside a cTransERP that serves only as a carrier; QBOToTran copies out
        ' its two lists.
        oTrans.lItemsTrans = lITrans
        oTrans.lItemsTax = lITax
        Return oTrans
    End Function
    Private Shared Function loadDataItemGrupoSub(ByVal nNumLinea As Integer, ByVal sTipoFac As String, ByVal sNumeroDoc As String, ByVal nMontoImp As Decimal, oL As cLine, oInvoice As cTranResponse, lLines As List(Of cLine)) As cTransERP
        Dim oTrans As New cTransERP
        Dim lITrans As New List(Of cItemTrans)
        Dim lITax As New List(Of cTax)

        ' Same description, item code and unit rules as the group header.
        Dim sDes = If(oL.Description, "Se obvia descripcion")
        Dim lDes As List(Of String) = sDes.SplitXChar(40).ToList
        Dim sItem As String = Regex.Replace(Left(oL.SalesItemLineDetail.ItemRef?.value, 15), "\.|\-", "")
        Dim sUnidad As String = ""
        Dim div = oL.SalesItemLineDetail.ItemRef?.name.Split("-")

        If div.Count > 1 Then
            sUnidad = Right(Split(div(1), " ")(0), 40)
        End If

        Dim nIVA As Decimal
        Dim lIva As cTaxcode = Nothing


        ' A line has a rate only when it names a tax code other than "NON", and that code leads
        ' through its first sales rate detail to a known rate. Otherwise nIVA stays 0.
        If oL.SalesItemLineDetail.TaxCodeRef IsNot Nothing Then

            If oL.SalesItemLineDetail.TaxCodeRef?.value <> "NON" Then
                'Buscar la informacion del impuesto
                lIva = (From t In oInvoice.TaxCode Where t.Id = oL.SalesItemLineDetail.TaxCodeRef?.value).FirstOrDefault
                ' Only the first sales-rate detail is used, so for a code with several rates, only
                ' the first one counts.
                Dim sRateId As String = lIva?.SalesTaxRateList?.TaxRateDetail?.FirstOrDefault()?.TaxRateRef?.value
                If sRateId IsNot Nothing Then
                    ' A rate id not found in TaxRate gives 0, and the line is treated as exempt.
                    nIVA = If((From t In oInvoice.TaxRate Where t.Id = sRateId).FirstOrDefault?.RateValue, 0)
                End If
            End If

        End If

        ' Both conditions are needed: a line with a rate of 7 is taxed only if the document's
        ' total tax is also above 0.
        Dim bIsGravado As Boolean = nIVA > 0 And nMontoImp > 0


        ' A missing line Id becomes 0, so the discount partner searched for is Id "1".
        Dim nIdSubItem As Long = If(oL.Id, 0)
        Dim oLLDescuento = lLines.FirstOrDefault(Function(t) t.Id = (nIdSubItem + 1).ToString AndAlso
                                                     If(t.SalesItemLineDetail?.ItemRef?.name, "") = "Descuento")

        ' The partner is the sibling with the next Id whose item is "Descuento". For line "3" with
        ' UnitPrice 100 and Qty 2, and line "4" with UnitPrice -10, the discount is -10, the net
        ' price 90 and the total 2 × 90 = 180.
        Dim nDescuento As Decimal = If(oLLDescuento IsNot Nothing, Math.Abs(oLLDescuento.SalesItemLineDetail.UnitPrice) * -1, 0)
        Dim PrecioNeto As Decimal = Math.Abs(oL.SalesItemLineDetail.UnitPrice) - Math.Abs(nDescuento)

        ' Absolute values keep credit-memo quantities and prices positive, so totals are never
        ' negative.
        Dim nTotal As Decimal = Math.Abs(oL.SalesItemLineDetail.Qty) * PrecioNeto

        Dim oItem As New cItemTrans
        With oItem
            .TipoFac = sTipoFac
            .Numerod = sNumeroDoc
            .CodItem = sItem
            .Descrip1 = deleteQuotes(lGetValue(lDes, 0))
            .Descrip2 = deleteQuotes(lGetValue(lDes, 1))
            .Descrip3 = deleteQuotes(lGetValue(lDes, 2))
            .Descrip4 = deleteQuotes(lGetValue(lDes, 3))
            .Descrip5 = deleteQuotes(lGetValue(lDes, 4))
            .Descrip6 = deleteQuotes(lGetValue(lDes, 5))
            .Descrip7 = deleteQuotes(lGetValue(lDes, 6))
            .Descrip8 = deleteQuotes(lGetValue(lDes, 7))
            .Descrip9 = deleteQuotes(lGetValue(lDes, 8))
            .Descrip10 = sUnidad
            .Cantidad = Math.Abs(oL.SalesItemLineDetail.Qty)
            .Precio = PrecioNeto
            .Descuento = nDescuento
            .PriceO = Math.Abs(oL.SalesItemLineDetail.UnitPrice)
            .TotalItem = nTotal
            .NroLinea = nNumLinea
            ' EsExento and TipoIVA are each other's opposites, both following bIsGravado.
            .EsExento = If(bIsGravado, 0, 1)
            .TipoIVA = If(bIsGravado, 1, 0)
        End With
        lITrans.Add(oItem)
        ' A taxed line also gets one IVA entry with the rate in MtoTax and the net total as its
        ' taxable base, under the same line number and item code.
        If bIsGravado Then
            Dim oTax As New cTax
            With oTax
                .CodSucu = sCS
                .TipoFac = sTipoFac
                .NumeroD = sNumeroDoc
                .NroLinea = nNumLinea
                .CodItem = sItem
                .CodTaxs = "IVA"
                .Monto = 0
                .MtoTax = nIVA
                .TGravable = nTotal
                .EsReten = 0
                .TipoIVA = 1
                .EsPorct = 1
            End With
            lITax.Add(oTax)
        End If

        oTrans.lItemsTrans = lITrans
        oTrans.lItemsTax = lITax
        Return oTrans
    End Function

    ''' <summary>
    ''' Builds the client record for QBOToTran from the customer read and the document's billing
    ''' address. Fiscal id, client type and location fields all come from FiscalCatalog, based on
    ''' the customer's Fax number.
    ''' </summary>
    Private Shared Function getClientBase(oTran As Object, oModCliente As cCliente) As cClient
        Dim sCliente As String = oModCliente.Customer?.DisplayName
        ' An absent fax number is passed as an empty string, so the fiscal lookup always receives
        ' a value.
        Dim sRif = FiscalCatalog.getClienteDatosFiscalesPan(If(oModCliente.Customer?.Fax?.FreeFormNumber, ""))


        Dim sEmail = oModCliente.Customer.PrimaryEmailAddr?.Address
        Dim oCliente As New cClient
        With oCliente
            .CodClie = oModCliente.Customer?.Id
            .Descrip = sCliente
            .ID3 = sRif.ID3
            .TipoID3 = sRif.TipoID3
            .TipoCli = sRif.TipoCli
            .DescripExt = ""
            ' oTran is typed Object, so BillAddr is resolved at run time; the address line is cut
            ' to 40 characters, and a missing address gives "".
            .Direc1 = Left(oTran.BillAddr?.Line1, 40)
            .Direc2 = ""
            .Direc3 = ""
            .Email = sEmail
            .ZipCode = ""
            ' The phone is a fixed value; the customer's PrimaryPhone is not read here.
            .Telef = "0000000000"
            .Fax = ""

            .EstadoCod = sRif.EstadoCod
            .EstadoDescrip = sRif.EstadoDescrip
            .CiudadCod = sRif.CiudadCod
            .CiudadDescrip = sRif.CiudadDescrip
            .MunicipioCod = sRif.MunicipioCod
            .MunicipioDescrip = sRif.MunicipioDescrip
            .DigitoVerificador = sRif.DigitoVerificador
            ' InfoAdd comes from the fiscal lookup, and QBOToTran later searches it for "PWO" to
            ' decide on a retention.
            .InfoAdd = sRif.InfoAdd

        End With

        Return oCliente
    End Function

End Class
