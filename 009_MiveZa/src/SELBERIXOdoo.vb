' Reads sales documents from an ERP over JSON-RPC posted with RestSharp and maps them into the
' application's cTransERP model, with extra data for Colombia ("CO") and Venezuela ("VE"). Every
' remote read goes through getCall, whose integer overload picks the model, model method, filter
' and field list from a path key. The public getters parse the response with toObj into the nested
' root classes, and on a non-200 status or a parse error most of them log and return an empty
' object or list. A caller first gets a uid from getLogin and passes it to each getter as
' iUsuario. ObtenerDatos runs the whole chain for one document and hands the filled cAccount_Move
' to OdooToTrans, while getEncabezados lists headers through OdooToLTrans. Credenciales in
' oConfig.oOtraFuenteDatos is shared by all calls: index 0 is the base URL, 1 and 3 go into the
' request arguments, 2 is used by the login call, and 4 switches on a per-user filter when it
' equals "IVG".
Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports App
Imports TalteRex.Extensiones
Imports CydeTra
Imports CydeTra.Extensiones.Extensiones
''' <summary>
''' Stateless container of Shared functions plus nested DTOs shaped like the JSON-RPC responses.
''' Besides the configuration passed in, the only outside state it touches is AuditEnabled,
''' ErrorLogPath and SpoolerRunning.
''' </summary>
Public Class SELBERIXOdoo

    ''' <summary>
    ''' Builds one cIntrPago for each journal returned by the ERP and marks which journals are
    ''' configured locally. It is a left join on the journal id text against the local CodIP,
    ''' ignoring case. Example: journal 7 with a local CodIP of "7" and IGTF set gives Codigo "7",
    ''' Act True, IGTF True. Journal 8 with no local match gives Act False, IGTF False. Any failure
    ''' returns an empty list.
    ''' </summary>
    Public Shared Function getPaymethod(iUsuario As Integer, oConfig As cConfig) As List(Of cIntrPago)
        ' The local payment interfaces are loaded before the remote call, so they are ready as the
        ' inner side of the group join below.
        Dim lPMet = (From oX In PrinterDispatcher.LoadPaymentInterface().liPag)

        ' The filter argument is Nothing because this path key makes getCall replace sUbi with its
        ' own fixed filter and field list.
        Dim oResponse = getCall("123881", iUsuario, Nothing, oConfig)

        Try
            ' Only a 200 status is parsed. The "-7" status that getCall sets on a caught exception
            ' falls into the logging branch.
            If oResponse.StatusCode = "200" Then
                Dim oResult As cRootJournal = oResponse.Content.toObj(Of cRootJournal)()
                ' A body that parses but has no result gives an empty list and no log entry.
                If oResult?.result IsNot Nothing Then
                    ' Group Join with DefaultIfEmpty keeps journals that have no local match. For
                    ' those, ip is Nothing, so Act and IGTF are False, and the AndAlso keeps
                    ' ip.IGTF from being read.
                    Dim lPMetFin As List(Of cIntrPago) =
                       (From oT In oResult.result
                        Group Join ipdb In lPMet On oT.id.ToString().ToUpper() Equals ipdb.CodIP.ToUpper() Into ipg = Group
                        From ip In ipg.DefaultIfEmpty()
                        Select New cIntrPago With {
                            .Codigo = oT.id.ToString(),
                            .Instrumento = oT.name,
                            .Act = ip IsNot Nothing,
                            .IGTF = ip IsNot Nothing AndAlso ip.IGTF}).ToList()

                    Return lPMetFin
                Else
                    Return New List(Of cIntrPago)
                End If
            Else
                ' Manejo de errores
                SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
            End If
        Catch ex As Exception
            ' Manejo de excepciones
            SharedServices.TextLogger.TXTLogJson($"Error al procesar la respuesta: {ex.Message}")
        End Try
        Return New List(Of cIntrPago)
    End Function

    ''' <summary>
    ''' Object-based overload. It serializes iCall as the JSON body with AddJsonBody instead of
    ''' building the envelope by hand. path is used only in the audit labels, and the target URL is
    ''' always the search_read endpoint.
    ''' </summary>
    Private Shared Function getCall(path As String, iCall As Object, oConfig As cConfig) As cRestResponse

        ' Configurar el protocolo de seguridad si es necesario
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
        ' Crear el cliente REST
        Dim urlPath As String = oConfig.oOtraFuenteDatos.Credenciales(0) & "json/2/search_read"
        ' The URL is plain concatenation, so Credenciales(0) must already end with a slash for the
        ' endpoint path to join correctly.
        Dim oClient As New RestSharp.RestClient(urlPath)

        ' Crear la solicitud POST
        Dim oRequest As New RestSharp.RestRequest(RestSharp.Method.POST)

        ' Audit logging writes the serialized request before it is sent, so a request that later
        ' fails still leaves a trace.
        If AuditEnabled Then
            Dim sJson As String = Newtonsoft.Json.JsonConvert.SerializeObject(iCall)
            SharedServices.TextLogger.WriteTextFile(
                $"getCall {ErrorLogPath} GET {path}", sJson)
        End If

        oRequest.AddHeader("content-type", "application/json")
        oRequest.AddHeader("accept", "application/json")
        oRequest.AddHeader("X-Odoo-Db", "application/json")
        oRequest.AddJsonBody(iCall)

        Try

            ' The RestSharp response is copied field by field into cRestResponse, so callers never
            ' depend on RestSharp types.
            Dim oResponse As RestSharp.IRestResponse = oClient.Execute(oRequest)
            If AuditEnabled Then
                SharedServices.TextLogger.WriteTextFile(
                $"getCall {ErrorLogPath} POST {path} Status: {oResponse.StatusCode}", oResponse.Content)
            End If


            Dim rResponse As New cRestResponse
            rResponse.StatusCode = oResponse.StatusCode
            rResponse.Content = oResponse.Content

            rResponse.StatusDescription = oResponse.StatusDescription
            Return rResponse

        Catch ex As Exception

            ' Any exception here becomes a response with StatusCode "-7" and the message as both
            ' content and description. Callers therefore always get a non-200 value to test
            ' instead of an exception.
            Return New cRestResponse With {.StatusCode = "-7", .Content = ex.Message, .StatusDescription = ex.Message}

        End Try
    End Function

    ''' <summary>
    ''' Main transport. It assembles the JSON-RPC envelope as text. The args array is, in order:
    ''' Credenciales(1) as a string, the uid (iCall), sUsuario joined directly to sClave, the model
    ''' and model method as strings, then sUbi and sCampos inserted raw. Because the last two are
    ''' raw, they must already be valid JSON fragments. Paths not listed in the Select keep the
    ''' defaults below: service "object", method "execute_kw" and an empty model.
    ''' </summary>
    Private Shared Function getCall(path As String, iCall As Integer, sUbi As String, oConfig As cConfig) As cRestResponse
        ' Index 3 of the credentials is the secret used in the arguments. It is masked before any
        ' audit write.
        Dim lCre = oConfig.oOtraFuenteDatos.Credenciales
        ' Configurar el protocolo de seguridad si es necesario
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
        ' Crear el cliente REST
        Dim urlPath As String = lCre(0) & "json/2/search_read"
        Dim oClient As New RestSharp.RestClient(urlPath)

        ' Crear la solicitud POST
        Dim oRequest As New RestSharp.RestRequest(RestSharp.Method.POST)

        Dim sServicio As String = "object"
        Dim sMetodo As String = "execute_kw"
        Dim sUsuario As String = ""
        ' By default the secret is wrapped in single quotes. Only the login branch replaces it.
        Dim sClave As String = $"'{lCre(3)}'"
        Dim sModelo As String = ""
        Dim sMetodoModelo As String = ""
        Dim sCampos As String = ""
        Dim sCall As String
        ' The path key is the only selector of what is queried. Each branch sets the model, the
        ' model method and, where needed, the field list and filter shape.
        Select Case path
            Case "124214"
                sServicio = "124425"
                sMetodo = "124438"
                ' The login branch overrides whatever uid the caller passed (getLogin passes 0)
                ' with a fixed value.
                iCall = -1214
                sUsuario = String.Format("124449", lCre(2))
                sClave = String.Format("124464", lCre(3))
                sModelo = "124475"
                sMetodoModelo = "124475"
            Case "123787"
                sModelo = "account.move"
                ' sUbi must not be Nothing on this path because Contains is called on it. The
                ' model method is search_read only when the caller's filter contains the given
                ' marker text, and the other method otherwise.
                sMetodoModelo = If(sUbi.Contains("124509"), "search_read", "124512")
                sCampos = getCamposAccount_Move()
                ' The caller's filter text is passed as the format argument, and the result
                ' replaces sUbi before it is inserted raw into the envelope.
                sUbi = String.Format("124544", sUbi)
            Case "124231"
                sModelo = "account.move.line"
                sMetodoModelo = "search_read"
                sCampos = getCamposAccount_move_line()
                sUbi = String.Format("124544", sUbi)
            Case "124258"
                sModelo = "product.template"
                sMetodoModelo = "124512"
                sCampos = getCamposProduct()
            Case "124279"
                sModelo = "res.partner"
                sMetodoModelo = "124512"
                sUbi = String.Format("124544", sUbi)
                sCampos = getCamposPartner()
            Case "124300"
                sModelo = "res.partner"
                sMetodoModelo = "124300"
            Case "124331"
                sModelo = "124646"
                sMetodoModelo = "search_read"
                ' This path ignores the caller's sUbi and uses a fixed filter, which is why
                ' getTaxes passes Nothing.
                sUbi = "124669"
                sCampos = getCamposTAX()
            Case "123881"
                sModelo = "124674"
                sMetodoModelo = "search_read"
                ' Same as above: getPaymethod's Nothing filter is replaced here, so sUbi is never
                ' dereferenced on this path.
                sUbi = "124705"
                sCampos = "124776"
            Case "124338"
                sModelo = "account.move"
                sMetodoModelo = "124793"
            Case "124361"
                sModelo = "account.move"
                sMetodoModelo = "124856"
            Case "124394"
                sServicio = "object"
                sMetodo = "124917"
                sModelo = "account.move"
                sMetodoModelo = "124938"
                ' The write-back path also reshapes the caller's JSON object (built by
                ' putImpFiscalVEN) through String.Format before insertion.
                sUbi = String.Format("124949", sUbi)
        End Select

        ' The doubled braces are String.Format escapes for literal JSON braces. Slots {8} and {9}
        ' are unquoted, so a filter or field fragment is placed exactly as given. The two Replace
        ' calls then strip fixed text from the finished envelope.
        sCall = String.Format("{{""jsonrpc"":""2.0"", ""method"":""call"", ""params"": {{""service"":""{0}"", ""method"":""{1}"", ""args"":[""{2}"", {3}, {4}{5}, ""{6}"", ""{7}"", {8}, {9}]}}}}",
                              sServicio, sMetodo, lCre(1), iCall, sUsuario, sClave, sModelo, sMetodoModelo, sUbi, sCampos).Replace("125576", "").Replace("125591", "")

        If AuditEnabled Then
            ' The Replace is guarded because String.Replace throws ArgumentException on an empty
            ' search value. With an empty secret, the text is logged as is.
            Dim sLog As String = If(String.IsNullOrEmpty(lCre(3)), sCall, sCall.Replace(lCre(3), "****"))
            SharedServices.TextLogger.WriteTextFile(
                $"getCall {ErrorLogPath} GET {path}", sLog)
        End If

        oRequest.AddHeader("content-type", "application/json")
        oRequest.AddHeader("accept", "application/json")
        oRequest.AddHeader("X-Odoo-Db", "application/json")
        ' A RequestBody parameter sends sCall verbatim, with no serialization. This differs from
        ' the AddJsonBody path in the other overload.
        oRequest.AddParameter("", sCall, RestSharp.ParameterType.RequestBody)

        Try
            Dim oResponse As RestSharp.IRestResponse = oClient.Execute(oRequest)
            If AuditEnabled Then
                SharedServices.TextLogger.WriteTextFile(
                 $"getCall {ErrorLogPath} POST {path} Status: {oResponse.StatusCode}", oResponse.Content)
            End If
            Dim rResponse As New cRestResponse
            rResponse.StatusCode = oResponse.StatusCode
            rResponse.Content = oResponse.Content

            rResponse.StatusDescription = oResponse.StatusDescription
            Return rResponse

        Catch ex As Exception
            ' Same convention as the other overload: a caught exception is reported as status
            ' "-7".
            Return New cRestResponse With {.StatusCode = "-7", .Content = ex.Message, .StatusDescription = ex.Message}
        End Try
    End Function


    ''' <summary>
    ''' Each getCampos* helper returns a `"fields": [...]` fragment. getCall drops it unquoted into
    ''' the last args slot, so it must stay valid JSON once ToJsonArray has produced the array.
    ''' </summary>
    Public Shared Function getCamposAccount_Move() As String
        Dim lCam As New List(Of String) From {"id", "sequence_number", "name", "date", "type_name", "move_type", "partner_id", "commercial_partner_id",
            "amount_untaxed", "amount_tax", "amount_total", "amount_residual_signed",
            "invoice_date", "invoice_line_ids",
            "invoice_partner_display_name", "invoice_origin", "narration", "user_id"}
        ' These names must match the properties of cAccount_Move for toObj to fill them. A field
        ' left out here comes back as the property default.
        Return """fields"": " & lCam.ToJsonArray()
    End Function

    Public Shared Function getCamposPartner() As String
        ' Read by cPartner. street, street2, email and phone go through setters that turn textual
        ' null or false into "".
        Dim lCam As New List(Of String) From {"id", "vat", "name", "street", "street2", "email", "phone"}
        Return """fields"": " & lCam.ToJsonArray()
    End Function

    Public Shared Function getCamposAccount_move_line() As String
        ' The product_id and tax_ids requested here feed iCod and the tax loop in OdooToTrans.
        Dim lCam As New List(Of String) From {"id", "quantity", "price_unit", "discount", "price_subtotal", "price_total",
             "discount", "reconciled", "product_id", "tax_ids"}
        Return """fields"": " & lCam.ToJsonArray()
    End Function

    Public Shared Function getCamposProduct() As String
        ' categ_id is needed by cProduct.sDescrip10, which splits its display text.
        Dim lCam As New List(Of String) From {"id", "name", "categ_id"}
        Return """fields"": " & lCam.ToJsonArray()
    End Function

    Public Shared Function getCamposTAX() As String
        ' name supplies the prefix before ':' that OdooToTrans uses to classify a tax, and amount
        ' becomes MtoTax.
        Dim lCam As New List(Of String) From {"id", "name", "description", "amount"}
        Return """fields"": " & lCam.ToJsonArray()
    End Function

    ''' <summary>
    ''' iCliente is implicitly converted to text and sent as the filter; for example, partner 42 is
    ''' sent as "42". The result object is returned directly, so a body without a result yields
    ''' Nothing rather than an empty cFelCOL.
    ''' </summary>
    Public Shared Function getFELCol(iUsuario As Integer, iCliente As Long, oConfig As cConfig) As cFelCOL
        Dim oResponse = getCall("124300", iUsuario, iCliente, oConfig)
        If oResponse.StatusCode = "200" Then
            Try
                Dim oResult = oResponse.Content.toObj(Of cRootFelCOL)().result
                Return oResult
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson($"Error al procesar la respuesta: {ex.Message}")
                Return New cFelCOL
            End Try
        Else
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
            Return New cFelCOL
        End If
    End Function

    ''' <summary>
    ''' The filter matches lines by their move's name (sNumero). The lines are then narrowed
    ''' locally, and there is no Try, so a parse error reaches the caller.
    ''' </summary>
    Public Shared Function getItemsTrans(iUsuario As Integer, sNumero As String, lIds As List(Of Integer), oConfig As cConfig) As List(Of cAccount_move_line)
        ' Recuperar transacciones de Odoo con detalle de transacción
        Dim lAccMoveLineF As String = (New List(Of String) From {"move_id.name", "=", sNumero}).ToJsonArray()
        Dim oResponse = getCall("124231", iUsuario, lAccMoveLineF, oConfig)
        If oResponse.StatusCode = "200" Then
            Dim oResult = oResponse.Content.toObj(Of cRootAML)().result
            Dim lMovLine = (From oM In oResult Where lIds.Contains(oM.id) And oM.iCod >= 0).ToList
            Return lMovLine
        Else
            Return New List(Of cAccount_move_line)
        End If
    End Function

    ''' <summary>
    ''' The move id becomes the filter text. The null-conditional chain returns Nothing when the
    ''' result list is missing or empty. A new cRefDataFiscalVEN is returned only after an error,
    ''' and OdooToTrans tolerates either through ?.
    ''' </summary>
    Public Shared Function getRefDataFiscalVEN(iUsuario As Integer, idMove As Long, oConfig As cConfig) As cRefDataFiscalVEN
        Dim oResponse = getCall("124361", iUsuario, idMove, oConfig)
        If oResponse.StatusCode = "200" Then
            Try
                Dim oResult = oResponse.Content.toObj(Of cRootRefDataFiscalVEN)()?.result?.FirstOrDefault
                Return oResult
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson($"Error al procesar la respuesta: {ex.Message}")
            End Try
        Else
            ' Manejo de errores
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
        End If
        Return New cRefDataFiscalVEN
    End Function

    Public Shared Function getProduct(iUsuario As Integer, lIds As List(Of Integer), oConfig As cConfig) As List(Of cProduct)
        ' The product ids are serialized as a JSON array and used as the filter. Because it comes
        ' from the item list, a product used on several lines appears more than once.
        Dim sRecordIds = lIds.ToJsonArray
        Dim oResponse = getCall("124258", iUsuario, sRecordIds, oConfig)
        If oResponse.StatusCode = "200" Then
            ' No Try here, so a malformed body throws to the caller. A non-200 status gives an
            ' empty list.
            Dim oResult = oResponse.Content.toObj(Of cRootPT)().result
            Return oResult
        Else
            Return New List(Of cProduct)
        End If
    End Function

    ''' <summary>
    ''' Fetches the full tax list with a fixed filter. OdooToTrans looks up each line's tax ids in
    ''' it.
    ''' </summary>
    Public Shared Function getTaxes(iUsuario As Integer, oConfig As cConfig) As List(Of cTaxOdoo)
        Dim oResponse = getCall("124331", iUsuario, Nothing, oConfig)
        If oResponse.StatusCode = "200" Then
            Try
                Dim oResult = oResponse.Content.toObj(Of cRootTAX)().result
                Return oResult
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson($"Error al procesar la respuesta: {ex.Message}")
                Return New List(Of cTaxOdoo)
            End Try
        Else
            ' Manejo de errores
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
            Return New List(Of cTaxOdoo)
        End If
    End Function

    ''' <summary>
    ''' Returns the first payment-presentation record for the move, or Nothing when the result is
    ''' empty. A new cResultPay is returned only after a parse error or a non-200 status.
    ''' </summary>
    Public Shared Function getPayVEN(iUsuario As Integer, idMove As Long, oConfig As cConfig) As cResultPay
        Dim oResponse = getCall("124338", iUsuario, idMove, oConfig)
        If oResponse.StatusCode = "200" Then
            Try
                Dim oResult = oResponse.Content.toObj(Of cRootPay)()?.result?.FirstOrDefault
                Return oResult
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson($"Error al procesar la respuesta: {ex.Message}")
            End Try
        Else
            ' Manejo de errores
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
        End If
        Return New cResultPay

    End Function


    ''' <summary>
    ''' Assembles one document. Login, then the header by numeric move id, then its lines, then the
    ''' products named by those lines, the commercial partner, all taxes and, depending on the
    ''' country, the extra data. The whole bundle is then mapped by OdooToTrans. The order matters
    ''' because the product ids come from lMove and the partner id comes from the header. The uid
    ''' from getLogin is not checked here and is passed along as returned.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        Dim oTrans As cTransERP = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig

        Dim iUsuario = getLogin(oConfig)

        ' "ADTransaccion" converts ONumero with CInt, so it must be a numeric move id. A move that
        ' is not found gives an empty sale.
        Dim oTr As cAccount_Move = (From oAM In getTransacciones(iUsuario, "ADTransaccion", oTrans.ONumero, oConfig)).FirstOrDefault
        ' getTransacciones sorts by id, so when several moves come back, the one with the lowest
        ' id is used.
        If oTr Is Nothing Then Return SELBERIX.EmptySale()

        ' Recuperar ítems de la transacción
        oTr.lMove = getItemsTrans(iUsuario, oTr.name.ToString(), oTr.invoice_line_ids, oConfig)

        '' Recuperar productos
        oTr.lProd = getProduct(iUsuario, oTr.lMove.Select(Function(oM) oM.iCod).ToList, oConfig)

        ' Recuperar cliente
        oTr.oPartner = getCliente(iUsuario, oTr.commercial_partner_id(0), oConfig)

        'Recuperar Taxes
        oTr.lTax = getTaxes(iUsuario, oConfig)

        ' Only "CO" and "VE" load extra data. Any other country leaves oFelCOL, oPayVEN and
        ' oRefDataFiscalVEN unset, and OdooToTrans reads them only under the same country codes.
        Select Case oConfig.CodPais
            Case "CO"
                ' Recuperar Info Col
                oTr.oFelCOL = getFELCol(iUsuario, oTr.commercial_partner_id(0), oConfig)
            Case "VE"
                'Recuperar datos pago
                oTr.oPayVEN = getPayVEN(iUsuario, oTr.id, oConfig)
                ' Credit-note reference data is fetched only for refunds. For invoices,
                ' OdooToTrans falls back to Now and empty strings.
                If oTr.move_type = "out_refund" Then
                    'Recuperar datos referencia Nota de crédito
                    oTr.oRefDataFiscalVEN = getRefDataFiscalVEN(iUsuario, oTr.id, oConfig)
                End If
        End Select
        ' The fully loaded source object is dumped before mapping, so the audit file shows the raw
        ' data behind the cTransERP.
        If AuditEnabled Then
            Dim sTr As String = oTr.toJson()
            SharedServices.TextLogger.WriteTextFile($"Objeto a Importar {ErrorLogPath}", sTr)
        End If
        Dim oT As cTransERP = OdooToTrans(oTr, oTF.oConfig.CodPais)
        Return oT
    End Function

    ''' <summary>
    ''' Returns the first partner from the result. An empty list yields Nothing, while a parse error
    ''' or a non-200 status yields a new cPartner.
    ''' </summary>
    Public Shared Function getCliente(iUsuario As Integer, iCliente As Long, oConfig As cConfig) As cPartner
        Dim oResponse = getCall("124279", iUsuario, iCliente, oConfig)
        If oResponse.StatusCode = "200" Then
            Try
                Dim oResult = oResponse.Content.toObj(Of cRootPartner)().result.FirstOrDefault
                Return oResult
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson($"Error al procesar la respuesta: {ex.Message}")
                Return New cPartner
            End Try
        Else
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
            Return New cPartner
        End If
    End Function

    ''' <summary>
    ''' Lists document headers for selection. The search type and number come from oTran, the moves
    ''' are fetched, those without a sequence number are dropped, and the rest are mapped with
    ''' OdooToLTrans. Any exception is logged with its stack trace, and an empty list is returned.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As cConfig, oTran As cTransaccion) As List(Of cTransERP)
        Dim iResult As Integer = 0
        Try
            Dim iUsuario = getLogin(oConfig)

            Dim sTipo = ""
            Dim sNumero = ""

            ' With no Numero, auto-reference mode takes the last processed number from the spooler
            ' queries. When Credenciales(4) is "IVG", the uid is passed so that lookup can be per
            ' user.
            If oTran.Numero.Length = 0 Then   'AutoRef
                sTipo = "ADImpFis"
                Dim sParamA As String = If(oConfig.oOtraFuenteDatos.Credenciales(4) = "IVG", iUsuario, "")
                sNumero = SpoolerQueries.getUltimoONumero(oConfig, sParamA)
            ElseIf IsNumeric(oTran.oNumero) Then
                sTipo = "ADTransaccion"
                sNumero = oTran.oNumero
            End If

            ' An explicit search overrides both values chosen above.
            If oTran.Busqueda Then
                sTipo = oTran.Tipo
                sNumero = oTran.Numero
            End If


            ' Recuperar transacciones de Odoo


            If iUsuario > 0 Then
                ' Only a positive uid is used. The -1, -2 and -3 codes from getLogin skip the
                ' query and return an empty list.
                Dim lAcMove = getTransacciones(iUsuario, sTipo, sNumero, oConfig)
                ' Moves with sequence_number 0 are excluded before mapping.
                Dim lTran = (From oT In lAcMove Where oT.sequence_number <> 0).ToList
                Dim lFac As List(Of cTransERP) = OdooToLTrans(lTran)

                ' Sorts on ONumero converted to an integer (the move id), so "9" comes before
                ' "10", which a plain string sort would not do.
                Return (From oT In lFac Order By CInt(oT.ONumero)).ToList
            Else
                Return New List(Of cTransERP)
            End If

        Catch oEx As Exception
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oEx.Message},{oEx.StackTrace}")

            Return New List(Of cTransERP)
        End Try
    End Function

    ''' <summary>
    ''' Returns the ERP uid. It returns -1 when the body carries an error object, -2 when the body
    ''' is empty, and -3 for a non-200 status.
    ''' </summary>
    Public Shared Function getLogin(oConfig As cConfig) As Integer
        ' Uses the login branch of getCall, which overrides the 0 passed here and fills the user
        ' and secret slots itself.
        Dim oResponse = getCall("124214", 0, Nothing, oConfig)
        If oResponse.StatusCode = "200" Then
            ' Any non-empty 200 body is parsed; an empty 200 body yields -2.
            If Not String.IsNullOrEmpty(oResponse.Content) Then
                Dim oResult = oResponse.Content.toObj(Of cRespCall)()
                ' A missing error object means success, and result (typed Object) is converted
                ' implicitly to the Integer uid.
                If oResult.error Is Nothing Then
                    Return oResult.result
                Else
                    SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResult.error.data.message}")
                    Return -1
                End If

            Else
                SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: Desconocido")
                Return -2
            End If

        Else
            SharedServices.TextLogger.TXTLogJson($"Error en la respuesta: {oResponse.StatusCode} - {oResponse.StatusDescription}")
            Return -3
        End If
    End Function

    ''' <summary>
    ''' Builds the move filter from sTipo and sNumero and returns the matching moves sorted by id. A
    ''' parse error or a non-200 status gives an empty list. CInt on a non-numeric sNumero throws to
    ''' the caller.
    ''' </summary>
    Public Shared Function getTransacciones(iUsuario As Integer, sTipo As String, sNumero As String, oConfig As cConfig) As List(Of cAccount_Move)
        ' Recuperar transacciones de Odoo
        Dim lAccMoveLineF As String = ""
        ' When Credenciales(4) is "IVG", sLInv adds a user_id equality fragment for the current
        ' uid. It is appended after the id filter and passed as the third format argument for
        ' FAC/NCR.
        Dim sLInv = ""

        If oConfig.oOtraFuenteDatos.Credenciales(4) = "IVG" Then
            sLInv = """fields"": " & (New List(Of Object) From {"user_id", "=", iUsuario}).ToJsonArray()
        End If

        Select Case sTipo
            Case "ADImpFis" 'Autonumerados
                ' sNumero must be numeric here. In getEncabezados a thrown InvalidCastException is
                ' caught there and yields an empty list.
                Dim iP As Integer = CInt(sNumero)
                ' A negative number switches SpoolerRunning off and warns the user before a fallback
                ' filter is set.
                If iP < 0 Then
                    SpoolerRunning = False
                    MsgBox("Número para autonumerar incorrecto", MsgBoxStyle.OkOnly, "127496")
                    ' SpoolerRunning is shared state read outside this class. A fixed date filter
                    ' takes the place of the id filter.
                    lAccMoveLineF = (New List(Of String) From {"date", "=", "127523"}).ToJsonArray()
                ElseIf CInt(sNumero) < 1 Then 'ceros
                Else
                    Dim sFin As String = "127544"
                    ' For a positive number, an id filter with a comparison operator is joined
                    ' with the optional user fragment and a fixed closing fragment. A number of
                    ' exactly 0 falls into the empty branch above and leaves the filter "".
                    lAccMoveLineF = (New List(Of String) From {"id", "127647", sNumero}).ToJsonArray() & sLInv & sFin
                End If

            Case "ADTransaccion" 'sNumero is Integer
                ' Normalizes the text through an integer, so "0042" is sent as "42". The value
                ' must be a numeric move id.
                lAccMoveLineF = CInt(sNumero)
            Case "FAC", "NCR"
                ' FAC maps to out_invoice, and NCR to out_refund. The filter pairs the move type
                ' with an exact document name.
                Dim sMoveType As String = If(sTipo = "FAC", "out_invoice", "out_refund")
                Dim sTipoF As String = (New List(Of String) From {"move_type", "=", sMoveType}).ToJsonArray()
                Dim sNombre As String = (New List(Of String) From {"name", "=", sNumero}).ToJsonArray()
                lAccMoveLineF = String.Format("127675", sTipoF, sNombre, sLInv)
        End Select

        Dim oResponse = getCall("123787", iUsuario, lAccMoveLineF, oConfig)
        If oResponse.StatusCode = "200" Then
            Try
                Dim lAcM = oResponse.Content.toObj(Of cRootAM)().result
                ' Results are sorted by id so that callers taking the first element get the lowest
                ' id.
                Return (From oAM In lAcM Order By oAM.id).ToList
            Catch oE As Exception
                SharedServices.TextLogger.TXTLogJson("Error al procesar la respuesta: " & oE.Message)
            End Try
        End If
        Return New List(Of cAccount_Move)
    End Function

    ''' <summary>
    ''' Sends the fiscal-printer result for one document back to the ERP. It uses ONumero as the
    ''' control number, along with the printer, the remote sequence and the Z number from oRespProv.
    ''' Only a 200 result is parsed and logged. The return value is always an empty List(Of
    ''' cProduct).
    ''' </summary>
    Public Shared Function putImpFiscalVEN(oTF As cCydeTra)
        Dim oTr As cTransERP = oTF.oTransERP
        Dim oRP As cRespProv = oTF.oRespProv
        Dim iUsuario As Integer = getLogin(oTF.oConfig)

        ' Doubled braces are literal braces in the interpolated string. The values are inserted
        ' without escaping, so quotes in them would end up in the JSON as is.
        Dim sPutISF = $"{{""vat-control_number"": ""{oTr.ONumero}"", ""printer"": ""{oRP.Impresora}"",""lot-remote-seq"": ""{oRP.Numero}"",""lot-fiscal"":""{oRP.NumeroZ}""}}"
        Dim oResponse = getCall("124394", iUsuario, sPutISF, oTF.oConfig)
        If oResponse.StatusCode = "200" Then
            Dim oResult As cRootPUT = oResponse.Content.toObj(Of cRootPUT)
            SharedServices.TextLogger.TXTLogJson($"Resultado PUT {oResult.result}")
        End If
        Return New List(Of cProduct)

    End Function

    ''' <summary>
    ''' Maps a fully loaded cAccount_Move into cTransERP. It fills the header, one item per product
    ''' line with its tax records, the client, and then the country data: fiscal-location info and
    ''' correlatives for "CO", and IGTF, payments, exchange factor and credit-note reference for
    ''' "VE". Move types other than out_invoice and out_refund stay "FAC".
    ''' </summary>
    Public Shared Function OdooToTrans(oTr As cAccount_Move, sCodPais As String) As cTransERP
        Dim lIt As List(Of cAccount_move_line) = oTr.lMove
        Dim lProd As List(Of cProduct) = oTr.lProd
        Dim oCLi As cPartner = oTr.oPartner

        Dim sTipFac As String = "FAC"

        Select Case oTr.move_type
            Case "out_invoice"
                sTipFac = "FAC"
            Case "out_refund"
                sTipFac = "NCR"
        End Select

        Dim sNumeroD As String = oTr.name

        Dim oTrans As New cTransERP
        ' The narration is blanked when it equals a fixed value. Otherwise a regex strips a
        ' pattern, quotes are removed, and the text is cut by SplitXChar(60); the first ten pieces
        ' fill Notas1 to Notas10.
        Dim sNotas As String = If(oTr.narration = "128078", "", oTr.narration)
        Dim lNotas As List(Of String) = Regex.Replace(sNotas, "128089", "").deleteQuotes.SplitXChar(60).ToList
        With oTrans
            .ONumero = oTr.id.ToString()
            .CodSucu = "MAT"
            .TipoFac = sTipFac
            .NumeroD = sNumeroD
            .FechaE = oTr.date
            .ID3 = ""
            .Descrip = oTr.partner_id(1)
            .Direc1 = ""
            .Telef = ""
            .NroCtrol = ""
            .NumeroR = ""
            .Monto = oTr.amount_untaxed
            .MontoItems = 0
            .MontoItemsOri = 0
            .Descuentos = 0
            .TGravable = 0
            .TExento = 0
            .MontoImp = oTr.amount_tax
            .RetenIVA = 0
            .Fletes = 0
            .MtoTotal = oTr.amount_total
            ' partner_id and user_id are Object pairs indexed late-bound: element 0 is the id and
            ' element 1 the display text used for Descrip.
            .CodClie = oTr.partner_id(0)
            .CodUsua = oTr.user_id(0)
            .CodVend = ""
            .DescVend = ""
            .CancelE = 0
            .Contado = 0
            .Credito = 0
            .CodEsta = ""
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
        Dim iConItem As Integer = 0
        Dim lItTran As New List(Of cItemTrans)
        Dim lTaxTrans As New List(Of cTax)
        Dim lTax As New List(Of cTax)
        ' Lines whose product display text equals the marker value are not items. For "VE", the
        ' same marker is used below to total the IGTF amount from those lines.
        For Each oIt In (From oM In lIt Where oM.product_id(1) <> "333430")
            iConItem = iConItem + 1
            Dim oItT As New cItemTrans
            Dim sProd As String = oIt.product_id(1)
            ' The product display text is cut by SplitXChar(40). The first nine pieces become
            ' Descrip1 to Descrip9, and Descrip10 comes from the product's category via
            ' sDescrip10.
            Dim lDe = sProd.SplitXChar(40).ToList

            Dim sDes10 As String = (From oP In lProd Where oP.id = oIt.product_id(0) Select oP.sDescrip10).FirstOrDefault

            'Precio unitario
            Dim dPU As Decimal = Math.Round(If(oIt.quantity = 0, oIt.price_unit, oIt.price_subtotal / oIt.quantity), 4)
            Dim dDescto As Decimal

            ' dPU is price_subtotal divided by quantity, rounded to 4 decimals, or price_unit when
            ' quantity is 0, which avoids a Decimal division by zero. The discount is the gap
            ' between list and net unit price. Example: price_unit 100, quantity 3, price_subtotal
            ' 270 and discount 10 give dPU 90 and Descuento 10.
            If oIt.discount > 0 Then
                dDescto = oIt.price_unit - dPU
            Else
                dDescto = 0
            End If

            With oItT
                .TipoFac = sTipFac
                .Numerod = sNumeroD
                .CodItem = oIt.product_id(0)
                .Descrip1 = lDe.lGetValue(0)
                .Descrip2 = lDe.lGetValue(1)
                .Descrip3 = lDe.lGetValue(2)
                .Descrip4 = lDe.lGetValue(3)
                .Descrip5 = lDe.lGetValue(4)
                .Descrip6 = lDe.lGetValue(5)
                .Descrip7 = lDe.lGetValue(6)
                .Descrip8 = lDe.lGetValue(7)
                .Descrip9 = lDe.lGetValue(8)
                .Descrip10 = sDes10

                .Cantidad = oIt.quantity
                .Precio = dPU
                .PriceO = oIt.price_unit

                .Descuento = dDescto
                .NroLinea = iConItem
                ' A line with no tax ids is marked exempt with TipoIVA 0. The tax loop below can
                ' change this.
                .EsExento = If(oIt.tax_ids.Count = 0, 1, 0)
                .TipoIVA = If(oIt.tax_ids.Count = 0, 0, 1)
            End With

            If oIt.tax_ids.Count > 0 Then
                ' sM is the line's tax amount, total minus subtotal. Every tax record on the line
                ' gets this same Monto.
                Dim sM = oIt.price_total - oIt.price_subtotal
                For Each iTax In oIt.tax_ids
                    ' Each tax id is looked up in the tax list loaded by getTaxes. The text before
                    ' the first ':' in its name selects the code.
                    Dim oTaxOdoo As cTaxOdoo = (From oT In oTr.lTax Where oT.id = iTax).FirstOrDefault
                    Dim iOpcTax As Integer = 1
                    Dim sTax = oTaxOdoo.name.Split(":"c)(0)
                    ' IGV gives 1, ISC 2 and EXO 3. AFERADO gives -1, marks the item exempt and
                    ' creates no tax record. Any other prefix keeps 1 and is recorded under that
                    ' prefix. Example: "ISC: 10%" gives CodTaxs "ISC" and TipoIVA 2.
                    Select Case sTax
                        Case "IGV"
                            iOpcTax = 1
                        Case "ISC"
                            iOpcTax = 2
                        Case "EXO"
                            iOpcTax = 3
                        Case "AFERADO"
                            iOpcTax = -1
                            oItT.TipoIVA = 0
                            oItT.EsExento = 1

                        Case Else
                    End Select

                    If iOpcTax > 0 Then
                        Dim oTax As New cTax
                        With oTax
                            .CodSucu = "MAT"
                            .TipoFac = sTipFac
                            .NumeroD = sNumeroD
                            .NroLinea = iConItem
                            .CodItem = oIt.product_id(0)
                            .CodTaxs = sTax
                            .Monto = sM
                            .MtoTax = oTaxOdoo.amount
                            .TGravable = oIt.price_subtotal
                            .EsReten = 0
                            .TipoIVA = iOpcTax
                            .EsPorct = 1
                        End With
                        lTax.Add(oTax)
                        ' The item's tax fields are overwritten for each qualifying tax, so with
                        ' several taxes the last one processed wins.
                        oItT.CodTaxs = oTax.CodTaxs
                        oItT.TipoIVA = oTax.TipoIVA
                        oItT.TGravable = oTax.TGravable
                        oItT.MtoTax = oTax.MtoTax
                    End If
                Next
            End If
            lItTran.Add(oItT)
        Next

        oTrans.lItemsTrans = lItTran
        oTrans.lItemsTax = lTax

        ' The client is built from the partner loaded by getCliente. Address lines and email are
        ' uppercased, and the partner setters have already turned null or false text into "".
        Dim oClie As New cClient
        With oClie
            .CodClie = oCLi.id
            .Descrip = oCLi.name
            .ID3 = oCLi.vat
            .DescripExt = ""
            .Direc1 = UCase(oCLi.street)
            .Direc2 = UCase(oCLi.street2)
            .Email = UCase(oCLi.email)
            .Telef = oCLi.phone
        End With


        ' Colombia adds state and city codes and the fiscal-identity codes from cFelCOL. It then
        ' loads correlatives through a temporary cCydeTra whose config carries only CodPais.
        If sCodPais = "CO" Then
            Dim oFelCol = oTr.oFelCOL
            With oClie
                .EstadoCod = oTr.oFelCOL.state_id.Code
                .EstadoDescrip = oTr.oFelCOL.state_id.Name
                .CiudadCod = oTr.oFelCOL.fe_city_id.Code
                .CiudadDescrip = oTr.oFelCOL.fe_city_id.Name
            End With
            Dim oCliCol As New cClientInfoCol With {
                  .TipoIdentificacion = oFelCol.identification_type_id.Code,
                  .RegimenFiscal = oFelCol.regime_id.Code,
                  .ResponsabilidadesFiscales = oFelCol.responsibility_id.Code,
                  .ActividadEconomica = oFelCol.economic_activity_id.Code}
            oClie.oInfoCol = oCliCol
            'Correlativos
            Dim oTFi As New cCydeTra With {
                            .oConfig = New cConfig With {
                                .CodPais = sCodPais
                                },
                            .oTransERP = oTrans
                                                   }
            oTrans.oCorrelativos = SpoolerQueries.getSACORRELSIS(oTFi)
        End If

        'Llevando la Data del cliente en el encabezado
        oTrans.oClient = DatosFiscalCliente.getDatos(sCodPais, oClie)

        ' The header address lines are copied from the client as returned by
        ' DatosFiscalCliente.getDatos, not from the raw partner.
        oTrans.Direc1 = oTrans.oClient.Direc1
        oTrans.Direc2 = oTrans.oClient.Direc2
        oTrans.Direc3 = oTrans.oClient.Direc3

        ' Credit notes get an empty reference here. For "VE" it is replaced below by one filled
        ' from oRefDataFiscalVEN.
        If sTipFac = "NCR" Then
            oTrans.oReferencia = New cReferencia With {
                .HaciendaRespuesta = ""
                }
        End If


        If sCodPais = "VE" Then
            ' MtoIGTF totals the price_unit of the marker lines skipped as items. TGravableIGTF
            ' totals the payments flagged is_igtf. Example: payments of 100 (IGTF) and 50 give
            ' TGravableIGTF 100.
            Dim dMtoIGTF As Decimal = (From oLn In lIt Where oLn.product_id(1) = "333430" Select oLn.price_unit).Sum
            Dim dTGravableIGTF As Decimal = (From oPy In oTr.oPayVEN.payments Where oPy.is_igtf Select oPy.amount).Sum
            oTrans.TGravableIGTF = dTGravableIGTF
            oTrans.MtoIGTF = dMtoIGTF

            Dim lPayPtaEfe As New List(Of cPay)
            ' Only positive, non-IGTF payments become cPay entries, and CancelT is their total. In
            ' the example above, lPays holds the 50 and CancelT is 50.
            For Each oPay In (From oPy In oTr.oPayVEN.payments Where Not oPy.is_igtf And oPy.amount > 0).ToList
                ' The local payment number is the Nro of the interface whose CodIP, as a number,
                ' equals the journal id. CDbl throws if a CodIP is not numeric, and with no match
                ' the default Nro is used.
                Dim oIntPaga = (From oPagos In (From oX In PrinterDispatcher.LoadPaymentInterface().liPag Where CDbl(oX.CodIP) = oPay.journal_id) Select oPagos.Nro).FirstOrDefault
                Dim oPd As New cPay With {
                   .PagoNro = oIntPaga,
                   .IntPDescrip = oPay.payment_method,
                   .PagoMonto = oPay.amount
                                        }

                lPayPtaEfe.Add(oPd)
            Next
            oTrans.lPays = lPayPtaEfe
            oTrans.CancelT = lPayPtaEfe.Sum(Function(X) X.PagoMonto)

            If sTipFac = "NCR" Then
                ' invoice_date is a Date, so ?. makes it nullable and If falls back to Now when
                ' the reference data is missing. The serial and ticket fall back to "".
                oTrans.oReferencia = New cReferencia With {
                   .HaciendaRespuesta = "",
                    .Fecha = If(oTr.oRefDataFiscalVEN?.invoice_date, Now),
                    .NumeroP = If(oTr.oRefDataFiscalVEN?.fp_serial_num, ""),
                    .NumeroF = If(oTr.oRefDataFiscalVEN?.ticket_ref, "")
                }
            End If
            ' A currency rate of 0 becomes a factor of 1, so a missing rate cannot zero the
            ' converted amounts.
            oTrans.Factor = If(oTr.oPayVEN.currency.rate <> 0, oTr.oPayVEN.currency.rate, 1)


        End If
        Return oTrans

    End Function


    ''' <summary>
    ''' Header-only mapping for listings, with no items, taxes or client. The type is derived from
    ''' the display type name, not move_type: "Factura" gives FAC, "Nota de crédito" gives NCR, and
    ''' anything else gives "".
    ''' </summary>
    Public Shared Function OdooToLTrans(lTranA As List(Of cAccount_Move)) As List(Of cTransERP)
        Dim lTrans As New List(Of cTransERP)
        For Each oTrA In lTranA
            Dim oTrans As New cTransERP
            Dim sTip = ""
            Select Case oTrA.type_name
                Case "Factura"
                    sTip = "FAC"
                Case "Nota de crédito"
                    sTip = "NCR"
            End Select

            With oTrans
                .ONumero = oTrA.id.ToString()
                .CodSucu = "MAT"
                .TipoFac = sTip
                .NumeroD = oTrA.sequence_number
                .FechaE = oTrA.invoice_date
                .ID3 = ""
                .Descrip = oTrA.invoice_partner_display_name
                .Direc1 = ""
                .Telef = ""
                .NroCtrol = ""
                .NumeroR = ""
                .Monto = oTrA.amount_untaxed
                .MontoItems = 0
                .MontoItemsOri = 0
                .Descuentos = 0
                .TGravable = 0
                .TExento = 0
                .MontoImp = oTrA.amount_tax
                .RetenIVA = 0
                .Fletes = 0
                .MtoTotal = oTrA.amount_total
                ' FirstOrDefault gives Nothing for an empty partner list instead of throwing.
                .CodClie = oTrA.commercial_partner_id.FirstOrDefault
                .CodUsua = ""
                .CodVend = ""
                .CancelE = 0

                .Contado = 0
                ' The signed residual amount is reported as Credito, which shows the open balance
                ' of each listed document.
                .Credito = oTrA.amount_residual_signed
            End With
            lTrans.Add(oTrans)
        Next
        Return lTrans
    End Function

#Region "Lecctura Objetos"

    ''' <summary>
    ''' Generic-envelope subclass for the journal list read by getPaymethod.
    ''' </summary>
    Public Class cRootJournal
        Inherits cRootBase(Of List(Of cJournal))
    End Class
    Public Class cJournal
        Public Property id As Integer
        Public Property name As String
    End Class

#Region "Pagos Presentacion"

    ''' <summary>
    ''' Payment-presentation envelope. getPayVEN keeps only the first element of result.
    ''' </summary>
    Public Class cRootPay
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As List(Of cResultPay)
    End Class

    ''' <summary>
    ''' currency.rate becomes the document Factor, and payments is split by is_igtf in OdooToTrans.
    ''' </summary>
    Public Class cResultPay
        Public Property id As Integer
        Public Property name As String
        Public Property currency As cCurrency
        Public Property payments As List(Of cPayVEN)
    End Class

    ''' <summary>
    ''' journal_id is matched against local CodIP values. is_igtf decides whether the amount counts
    ''' toward TGravableIGTF or becomes a listed payment.
    ''' </summary>
    Public Class cPayVEN
        Public Property journal_id As Integer
        Public Property payment_method As String
        Public Property amount As Decimal
        Public Property currency As cCurrency
        Public Property is_igtf As Boolean
    End Class

    Public Class cCurrency
        Public Property name As String
        Public Property rate As Decimal
    End Class

#End Region

#Region "Venezuela Datos Devolucion"

    ''' <summary>
    ''' Envelope for credit-note reference data. Its first element feeds cReferencia for "VE"
    ''' refunds.
    ''' </summary>
    Public Class cRootRefDataFiscalVEN
        Inherits cRootBase(Of List(Of cRefDataFiscalVEN))
    End Class
    Public Class cRefDataFiscalVEN
        Public Property ticket_ref As String
        Public Property fp_serial_num As String
        Public Property invoice_date As Date
    End Class

#End Region

    ''' <summary>
    ''' Shared JSON-RPC response shape. Subclasses fix T so toObj can deserialize the result into a
    ''' concrete type.
    ''' </summary>
    Public Class cRootBase(Of T)
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As T
    End Class
    ''' <summary>
    ''' result is left as Object because putImpFiscalVEN only logs it.
    ''' </summary>
    Public Class cRootPUT
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As Object

    End Class
    Public Class cRootAM
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As List(Of cAccount_Move)
    End Class
#Region "Account Move"
    ''' <summary>
    ''' Deserialized move header, plus the related data attached later by ObtenerDatos. partner_id
    ''' and user_id are Object so they can take the pair the ERP returns and be indexed late-bound.
    ''' commercial_partner_id is read by element 0 for the partner id.
    ''' </summary>
    Public Class cAccount_Move
        Public Property id As Integer
        Public Property sequence_number As Integer
        Public Property name As String
        Public Property [date] As Date
        Public Property type_name As String
        Public Property move_type As String
        Public Property partner_id As Object
        Public Property user_id As Object

        Public Property commercial_partner_id As List(Of Object)
        Public Property amount_untaxed As Decimal
        Public Property amount_tax As Decimal
        Public Property amount_total As Decimal
        Public Property amount_residual_signed As Decimal
        Public Property invoice_date As String
        Public Property invoice_line_ids As List(Of Integer)
        Public Property invoice_partner_display_name As String
        Public Property invoice_origin As String
        Public Property narration As String

        'ADICIONALES

        Public Property lMove As List(Of cAccount_move_line)
        Public Property lTax As List(Of cTaxOdoo)
        Public Property lProd As List(Of cProduct)
        Public Property oPartner As cPartner
        Public Property oFelCOL As cFelCOL
        Public Property oPayVEN As cResultPay
        Public Property oRefDataFiscalVEN As cRefDataFiscalVEN

    End Class
#End Region
#Region "Lecctura Objetos Detalle de la Transaccion"
    Public Class cRootAML
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As List(Of cAccount_move_line)
    End Class
    ''' <summary>
    ''' Invoice line as returned for the move. product_id is Object because it can arrive as a
    ''' Boolean instead of an id and name pair.
    ''' </summary>
    Public Class cAccount_move_line
        Public Property id As Integer
        Public Property quantity As Decimal
        Public Property price_unit As Decimal
        Public Property discount As Decimal
        Public Property price_subtotal As Decimal
        Public Property price_total As Decimal
        Public Property reconciled As Boolean
        Public Property product_id As Object
        Public Property tax_ids As List(Of Integer?)

        ''' <summary>
        ''' Returns -99 when product_id is a Boolean, or when it is Nothing (TypeOf Nothing Is
        ''' Object is False). Otherwise it returns the first element as an integer. getItemsTrans
        ''' drops the negative codes.
        ''' </summary>
        Public ReadOnly Property iCod As Integer
            Get
                If TypeOf product_id Is Boolean Then
                    ' Manejar el caso booleano (por ejemplo, devolver un valor por defecto)
                    Return -99
                ElseIf TypeOf product_id Is Object Then
                    Return CInt(product_id(0))
                Else
                    Return -99
                End If
            End Get
        End Property

    End Class

#End Region


    ''' <summary>
    ''' Typed form of the JSON-RPC request. The defaults match the "2.0" and "call" written into the
    ''' text envelope in getCall.
    ''' </summary>
    Public Class cCall
        Public Property jsonrpc As String = "2.0"
        Public Property method As String = "call"
        Public Property params As cParams
    End Class

    Public Class cParams
        Public Property service As String
        Public Property method As String
        Public Property args As List(Of Object)
    End Class

    ''' <summary>
    ''' Code and name pair used by each location and fiscal-identity field of cFelCOL.
    ''' </summary>
    Public Class cCodeName
        Public Property Code As String
        Public Property Name As String
    End Class

#Region "TAXES"
    Public Class cRootTAX
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As List(Of cTaxOdoo)
    End Class


    ''' <summary>
    ''' Tax record. OdooToTrans uses the name prefix for classification and amount for MtoTax.
    ''' </summary>
    Public Class cTaxOdoo
        Public Property id As Integer
        Public Property name As String
        ''' <summary>
        ''' The backing field is Object so the getter can also handle a Boolean False, returning ""
        ''' for it.
        ''' </summary>
        Private c_description As Object
        Public Property description As String
            Get
                If TypeOf c_description Is Boolean AndAlso c_description = False Then
                    Return ""
                Else
                    Return c_description?.ToString()
                End If
            End Get
            Set(value As String)
                ' Nothing or the text "null", in any case, is stored as "".
                c_description = If(value Is Nothing OrElse value.ToLower() = "null", "", value)
            End Set
        End Property
        Public Property amount As Decimal
    End Class

#End Region
#Region "Fel COL"
    Public Class cRootFelCOL
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As cFelCOL
    End Class

    ''' <summary>
    ''' Colombian fiscal data for the partner. OdooToTrans reads the Code of each identity field and
    ''' both Code and Name of state and city, so all of them must be present for "CO".
    ''' </summary>
    Public Class cFelCOL
        Public Property identification_document_id As cCodeName
        Public Property identification_type_id As cCodeName
        Public Property fe_city_id As cCodeName
        Public Property state_id As cCodeName
        Public Property regime_id As cCodeName
        Public Property responsibility_id As cCodeName
        Public Property economic_activity_id As cCodeName
        Public Property zip As String
    End Class
#End Region
#Region "PARTNERS"

    Public Class cRootPartner
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As List(Of cPartner)
    End Class
    ''' <summary>
    ''' Partner fields other than id, vat and name keep an Object backing value. The getters return
    ''' "" for a Boolean False, and the setters store "" for Nothing, "null" or "false" in any case.
    ''' An unset backing value reads back as Nothing.
    ''' </summary>
    Public Class cPartner
        Public Property id As Integer
        Public Property vat As String
        Public Property name As String

        Private c_street As Object
        Public Property street As String
            Get
                If TypeOf c_street Is Boolean AndAlso c_street = False Then
                    Return ""
                Else
                    Return c_street?.ToString()
                End If
            End Get
            Set(value As String)
                c_street = If(value Is Nothing OrElse value.ToLower() = "null" OrElse value.ToLower() = "false", "", value)
            End Set
        End Property

        Private c_street2 As Object
        Public Property street2 As String
            Get
                If TypeOf c_street2 Is Boolean AndAlso c_street2 = False Then
                    Return ""
                Else
                    Return c_street2?.ToString()
                End If
            End Get
            Set(value As String)
                c_street2 = If(value Is Nothing OrElse value.ToLower() = "null" OrElse value.ToLower() = "false", "", value)
            End Set
        End Property

        Private c_email As Object
        Public Property email As String
            Get
                If TypeOf c_email Is Boolean AndAlso c_email = False Then
                    Return ""
                Else
                    Return c_email?.ToString()
                End If
            End Get
            Set(value As String)
                c_email = If(value Is Nothing OrElse value.ToLower() = "null" OrElse value.ToLower() = "false", "", value)
            End Set
        End Property

        Private c_phone As Object
        Public Property phone As String
            Get
                If TypeOf c_phone Is Boolean AndAlso c_phone = False Then
                    Return ""
                Else
                    Return c_phone?.ToString()
                End If
            End Get
            Set(value As String)
                c_phone = If(value Is Nothing OrElse value.ToLower() = "null" OrElse value.ToLower() = "false", "", value)
            End Set
        End Property
    End Class
#End Region

#Region "Productos"
    Public Class cRootPT
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As List(Of cProduct)
    End Class
    Public Class cProduct
        Public Property id As Integer
        Public Property name As String
        Public Property categ_id As Object
        ''' <summary>
        ''' Takes categ_id element 1 as text, splits it on '-' and returns the second piece, or ""
        ''' when there is no dash. Example: "A-B-C" gives "B", and " Bebidas" keeps its leading
        ''' space. OdooToTrans uses it as Descrip10.
        ''' </summary>
        Public ReadOnly Property sDescrip10() As String
            Get
                Dim sNa = Me.categ_id(1).ToString.Split("-"c)
                If sNa.Length > 1 Then
                    Return sNa(1)
                Else
                    Return ""
                End If
            End Get
        End Property
    End Class
#End Region
#Region "CALL"

    ''' <summary>
    ''' getLogin reads this. A Nothing error means result holds the uid, and otherwise
    ''' error.data.message is logged.
    ''' </summary>
    Public Class cRespCall
        Public Property jsonrpc As String
        Public Property id As Object
        Public Property result As Object
        Public Property [error] As cError
    End Class

    Public Class cError
        Public Property code As Integer
        Public Property message As String
        Public Property data As cData
    End Class

    Public Class cData
        Public Property name As String
        Public Property debug As String
        Public Property message As String
    End Class

#End Region

#End Region

End Class
