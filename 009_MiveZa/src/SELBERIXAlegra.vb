' Reads sales documents and client records from a remote REST service with authenticated HTTP GET
' requests and converts them into the program's cTransERP records. Every request goes through
' getRest, which turns both HTTP results and thrown exceptions into a cRestResponse. The fetch
' methods deserialize the JSON with Newtonsoft only when the status equals one fixed string-table
' entry; otherwise they log and return empty objects. getEncabezados pulls headers for two
' document types, using the last numbers SpoolerQueries has stored, and maps them with
' AlegraToLTrans. ObtenerDatos loads one document plus its full client record and maps it, with
' lines and taxes, through AlegraToTrans.
Imports RestSharp
Imports RestSharp.Authenticators
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports CydeTra
Imports TalteRex.ObnoLiaSistema
Imports MiveZa.StringResources
Imports MiveZa.StringResources.Loggers

Public Class SELBERIXAlegra

    ''' <summary>
    ''' Sends one GET to the base address joined with sURL, using basic authentication from
    ''' positions 0 and 1 of Credenciales, so that array must hold at least two entries. Exceptions
    ''' from executing the request are not rethrown: they become a response whose status is a fixed
    ''' string-table entry and whose content and description both hold the exception message.
    ''' Callers therefore only need the status check.
    ''' </summary>
    Private Shared Function getRest(sURL As String, oConfig As cConfig) As cRestResponse

        ' ServicePointManager is process-wide, so this protocol setting also applies to every
        ' later connection the process opens through it.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12

        Dim APIUrlBase As String = StringTable.ReadString(109823)
        ' The base address and sURL are joined through a format string, so sURL carries the
        ' endpoint path plus any query text the callers build.
        Dim client As New RestClient(String.Format(StringTable.ReadString(109884), APIUrlBase, sURL)) With {.Authenticator = New HttpBasicAuthenticator(oConfig.oOtraFuenteDatos.Credenciales(0), oConfig.oOtraFuenteDatos.Credenciales(1))}
        Dim request = New RestRequest(Method.GET)
        With request
            .AddHeader(StringTable.ReadString(109897), StringTable.ReadString(109924))
            .AddHeader(StringTable.ReadString(109941), StringTable.ReadString(109954))
            .AddHeader(StringTable.ReadString(109987), StringTable.ReadString(109954))
        End With
        Try
            Dim response = client.Execute(request)
            Return New cRestResponse With {.StatusCode = response.StatusCode, .Content = response.Content, .StatusDescription = response.StatusDescription}
        Catch ex As Exception
            Return New cRestResponse With {.StatusCode = StringTable.ReadString(110012), .Content = ex.Message, .StatusDescription = ex.Message}
        End Try
    End Function

    ''' <summary>
    ''' Fetches one client by id. On any other status the failure is logged and a new cClient with
    ''' every field unset is returned instead of Nothing, so callers such as ObtenerDatos go on with
    ''' an empty record.
    ''' </summary>
    Public Shared Function getClientes(iCliente As Long, oConfig As cConfig) As cClient

        Dim sURL As String = StringTable.ReadString(110019)
        Dim sCliente As String = String.Format(StringTable.ReadString(110038), iCliente)
        Dim response As cRestResponse = getRest(sURL & sCliente, oConfig)

        If response.StatusCode = StringTable.ReadString(110047) Then
            Dim l As cClient = JsonConvert.DeserializeObject(Of cClient)(response.Content)
            Return l
        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format(StringTable.ReadString(110054), response.StatusCode, response.StatusDescription))
            Return New cClient
        End If

    End Function


    Public Shared Function getEncabezados(oConfig As cConfig, oTran As cTransaccion) As List(Of cTransERP)

        ' Both stored numbers are read before any request and become the iDesde value of each
        ' type's query.
        Dim iONumeroF As Long = SpoolerQueries.getUltimoONumero(StringTable.ReadString(30950), oConfig)
        Dim iONumeroN As Long = SpoolerQueries.getUltimoONumero(StringTable.ReadString(30953), oConfig)

        Dim lAlegra As New List(Of cAlegraTrans)

        ' Both fetches share one Try, so if the second type throws, the documents already added
        ' for the first type are still mapped and returned.
        Try
            If oTran.Numero.Length = 0 Then
                lAlegra.AddRange(getTransacciones(StringTable.ReadString(30950), iONumeroF, oConfig))
                lAlegra.AddRange(getTransacciones(StringTable.ReadString(30953), iONumeroN, oConfig))
            Else
                ' oTran.Numero is a String passed to an Integer parameter, so it is converted
                ' implicitly; non-numeric text throws here and is logged by the Catch below.
                lAlegra.AddRange(getTransacciones(oTran.Tipo, oTran.Numero, oConfig))
            End If
        Catch ex As Exception
            App.SharedServices.TextLogger.TXTLogJson(String.Format(StringTable.ReadString(110123), ex.Message, ex.StackTrace))
        End Try
        ' This line also runs after a logged exception, so the result is an empty list when
        ' nothing was fetched.
        Return AlegraToLTrans(lAlegra)

    End Function

    ''' <summary>
    ''' Chooses the endpoint by matching sTipo against the two type entries; a type matching neither
    ''' leaves sEndPoint empty. A positive iDesde is formatted into the query. Zero or less formats
    ''' the current date and time instead, so ObtenerDatos with ONumero 0 queries by date rather
    ''' than by number.
    ''' </summary>
    Public Shared Function getTransacciones(sTipo As String, iDesde As Integer, oConfig As cConfig) As List(Of cAlegraTrans)

        Dim sEndPoint = ""

        Select Case sTipo
            Case StringTable.ReadString(30950)
                sEndPoint = StringTable.ReadString(110194)
            Case StringTable.ReadString(30953)
                sEndPoint = StringTable.ReadString(110213)
        End Select

        Dim sTransacciones = ""
        If iDesde > 0 Then
            sTransacciones = String.Format(StringTable.ReadString(110240), iDesde)
        Else
            sTransacciones = String.Format(StringTable.ReadString(110255), Now)
        End If

        Dim response As cRestResponse = getRest(sEndPoint & sTransacciones, oConfig)

        If response.StatusCode = StringTable.ReadString(110047) Then
            ' A fixed replacement from the string table is applied to the raw JSON text before it
            ' is deserialized into the list.
            Dim l As List(Of cAlegraTrans) = JsonConvert.DeserializeObject(Of List(Of cAlegraTrans))(response.Content.Replace(StringTable.ReadString(110296), StringTable.ReadString(110311)))
            Return l
        Else
            App.SharedServices.TextLogger.TXTLogJson(String.Format(StringTable.ReadString(110330), response.StatusCode, response.StatusDescription))
            ' Returning an empty list rather than Nothing lets ObtenerDatos call FirstOrDefault
            ' and get Nothing without an exception.
            Return New List(Of cAlegraTrans)
        End If
    End Function

    ''' <summary>
    ''' Returns an empty sale when the query returns no transaction. Only the first is used.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP

        Dim oTrans = oTF.oTransERP
        Dim oConfig As cConfig = oTF.oConfig

        Dim oAlegra As cAlegraTrans = getTransacciones(oTrans.TipoFac, oTrans.ONumero, oConfig).FirstOrDefault
        If oAlegra Is Nothing Then Return SELBERIX.EmptySale()
        ' The client embedded in the document is replaced by the full record fetched by its id.
        ' That record supplies the identification, address and email that AlegraToTrans copies. If
        ' the fetch fails, the replacement has every field unset.
        oAlegra.client = getClientes(oAlegra.client.id, oConfig)

        Dim oT As cTransERP = AlegraToTrans(oAlegra)

        Return oT

    End Function


    ''' <summary>
    ''' Maps headers only. Unlike AlegraToTrans, it sets no CodEsta, lines, taxes, client or
    ''' reference, and it reads the client embedded in each document. A documentType matching
    ''' neither entry leaves TipoFac empty.
    ''' </summary>
    Public Shared Function AlegraToLTrans(lTranA As List(Of cAlegraTrans)) As List(Of cTransERP)

        Dim lTrans As New List(Of cTransERP)

        For Each oTranA As cAlegraTrans In lTranA
            Dim oTran As New cTransERP

            Dim sTipo As String = ""
            Dim sTipoDoc As String = ""
            Select Case oTranA.numberTemplate.documentType
                Case StringTable.ReadString(110409)
                    sTipo = StringTable.ReadString(30950)
                Case StringTable.ReadString(110424)
                    sTipo = StringTable.ReadString(30953)
            End Select

            With oTran
                .ONumero = oTranA.id
                .CodSucu = StringTable.ReadString(110445)
                .TipoFac = sTipo
                .NumeroD = oTranA.numberTemplate.fullNumber
                .FechaE = oTranA.datetime
                .ID3 = ""
                .Descrip = oTranA.client.name
                .Direc1 = ""
                .Telef = oTranA.client.phonePrimary
                .NroCtrol = ""
                .NumeroR = ""
                .Monto = oTranA.subtotal
                .MontoItems = 0
                .MontoItemsOri = 0
                .Descuentos = oTranA.discount
                .TGravable = 0
                .TExento = 0
                .MontoImp = oTranA.tax
                .RetenIVA = 0
                .Fletes = 0
                .MtoTotal = oTranA.total
                .CodClie = oTranA.client.id
                .CodUsua = ""
                .CodVend = ""
                ' CancelE and Contado both take totalPaid and Credito takes balance, so a document
                ' with totalPaid 40 and balance 60 yields CancelE 40, Contado 40 and Credito 60.
                .CancelE = oTranA.totalPaid
                .Contado = oTranA.totalPaid
                .Credito = oTranA.balance

            End With
            lTrans.Add(oTran)
        Next
        Return lTrans

    End Function


    ''' <summary>
    ''' Builds the same header as AlegraToLTrans plus CodEsta, then adds one cItemTrans per item,
    ''' one cTax per item tax, the client record and, for one type, a reference.
    ''' </summary>
    Public Shared Function AlegraToTrans(oTranA As cAlegraTrans) As cTransERP

        Dim sTipo As String = ""
        Select Case oTranA.numberTemplate.documentType
            Case StringTable.ReadString(110409)
                sTipo = StringTable.ReadString(30950)
            Case StringTable.ReadString(110424)
                sTipo = StringTable.ReadString(30953)
        End Select

        Dim oT As New cTransERP
        With oT
            .ONumero = oTranA.id
            .CodSucu = StringTable.ReadString(110445)
            .TipoFac = sTipo
            .NumeroD = oTranA.numberTemplate.fullNumber
            .FechaE = oTranA.datetime
            .ID3 = ""
            .Descrip = oTranA.client.name
            .Direc1 = ""
            .Telef = oTranA.client.phonePrimary
            .NroCtrol = ""
            .NumeroR = ""
            .Monto = oTranA.subtotal
            .MontoItems = 0
            .MontoItemsOri = 0
            .Descuentos = oTranA.discount
            .TGravable = 0
            .TExento = 0
            .MontoImp = oTranA.tax
            .RetenIVA = 0
            .Fletes = 0
            .MtoTotal = oTranA.total
            .CodClie = oTranA.client.id
            .CodUsua = ""
            .CodVend = ""
            .CancelE = oTranA.totalPaid
            .Contado = oTranA.totalPaid
            .Credito = oTranA.balance
            .CodEsta = StringTable.ReadString(5592)

        End With

        Dim lItems As New List(Of cItemTrans)
        Dim lImpuestos As New List(Of cTax)
        Dim lImpuestosReten As New List(Of cTax)

        ' Line numbers start at 1, and each cTax row is tied to its cItemTrans through NroLinea
        ' and CodItem.
        Dim iItem As Integer = 0
        For Each oItem As cItem In oTranA.items
            iItem += 1
            Dim oItemTrans As New cItemTrans
            With oItemTrans
                .TipoFac = sTipo
                .Numerod = oTranA.numberTemplate.fullNumber
                .CodItem = oItem.id
                .Descrip1 = oItem.name
                .Cantidad = oItem.quantity
                .Precio = oItem.price
                .Descuento = oItem.discount
                .NroLinea = iItem
                ' An item with no tax entries is marked exempt with TipoIVA 0; an item with any
                ' tax entry is marked not exempt with TipoIVA 1.
                .EsExento = If(oItem.tax.Count = 0, 1, 0)

                .TipoIVA = If(oItem.tax.Count = 0, 0, 1)
            End With
            lItems.Add(oItemTrans)
            For Each oTaxIt As AlegraTax In oItem.tax
                Dim oTax As New cTax
                With oTax
                    .CodSucu = StringTable.ReadString(110445)
                    .TipoFac = sTipo
                    .NumeroD = oTranA.numberTemplate.fullNumber
                    .NroLinea = iItem
                    .CodItem = oItem.id
                    .CodTaxs = oTaxIt.name
                    .Monto = oTaxIt.amount
                    .MtoTax = oTaxIt.percentage
                    ' quantity is a String converted implicitly before multiplying, and the item
                    ' discount is not subtracted, so quantity "2" at price 50 gives TGravable 100
                    ' whatever the discount.
                    .TGravable = oItem.quantity * oItem.price
                    .EsReten = 0
                    .TipoIVA = 1
                    .EsPorct = 1
                End With
                lImpuestos.Add(oTax)
            Next
        Next
        oT.lItemsTrans = lItems
        oT.lItemsTax = lImpuestos

        ' This is CydeTra.cClient, not the nested cClient of the same name. Only code,
        ' name, ID, address and email come from the client record. The other fields are fixed
        ' values.
        oT.oClient = New CydeTra.cClient With {.CodClie = oTranA.client.id,
            .Descrip = oTranA.client.name,
            .ID3 = oTranA.client.identification,
            .TipoID3 = 1, .TipoCli = 1,
            .DescripExt = "", .Direc1 = If(oTranA.client.address Is Nothing, "", oTranA.client.address.address), .Direc2 = "", .Direc3 = "", .Email = oTranA.client.email, .ZipCode = "",
            .Telef = StringTable.ReadString(110456),
            .Fax = "", .EstadoCod = 1, .EstadoDescrip = StringTable.ReadString(110473), .CiudadCod = 1001, .CiudadDescrip = StringTable.ReadString(110473), .MunicipioCod = 0, .MunicipioDescrip = ""}

        ' Only the second document type gets a cReferencia, created with an empty
        ' HaciendaRespuesta; other types leave oReferencia as cTransERP sets it.
        If sTipo = StringTable.ReadString(30953) Then oT.oReferencia = New cReferencia With {.HaciendaRespuesta = ""}

        Return oT

    End Function

#Region "Clases"


    ''' <summary>
    ''' JSON shape of one document. Newtonsoft matches property names to keys without regard to case
    ''' and leaves keys absent from the JSON at their defaults.
    ''' </summary>
    Class cAlegraTrans
        Public Property id As String
        ''' <summary>
        ''' Carries no JsonProperty attribute, so it binds only to a key spelled with the leading
        ''' underscore.
        ''' </summary>
        Public Property _date As String
        Public Property dueDate As String
        Public Property datetime As String
        Public Property observations As String
        Public Property anotation As String
        Public Property termsConditions As String
        Public Property status As String
        Public Property client As cClient
        Public Property numberTemplate As cNumbertemplate
        Public Property subtotal As Decimal
        Public Property discount As Decimal
        Public Property tax As Decimal
        Public Property total As Decimal
        Public Property totalPaid As Decimal
        Public Property balance As Decimal
        Public Property decimalPrecision As String
        Public Property warehouse As cWarehouse
        Public Property seller As Object
        Public Property priceList As cPricelist
        Public Property items As List(Of cItem)
        Public Property costCenter As Object
    End Class
    ''' <summary>
    ''' Nested client shape filled both inside each document and by getClientes. address is a nested
    ''' object that AlegraToTrans checks for Nothing before reading.
    ''' </summary>
    Class cClient
        Public Property id As String
        Public Property name As String
        Public Property identification As String
        Public Property phonePrimary As String
        Public Property phoneSecondary As String
        Public Property fax As String
        Public Property mobile As String
        Public Property email As String
        Public Property addressXX As Object
        Public Property address As cAddress
        Public Property observations As String
    End Class

    Class cAddress
        Public Property address As String
        Public Property city As String
    End Class

    Class cNumbertemplate
        Public Property id As String
        Public Property prefix As String
        Public Property number As String
        Public Property text As String
        Public Property documentType As String
        Public Property fullNumber As String
        Public Property formattedNumber As String
    End Class

    Class cWarehouse
        Public Property id As String
        Public Property name As String
    End Class

    Class cPricelist
        Public Property id As Integer
        Public Property name As String
    End Class

    ''' <summary>
    ''' quantity and discount are strings copied as text into cItemTrans, and the count of entries
    ''' in tax decides exemption and TipoIVA.
    ''' </summary>
    Class cItem
        Public Property name As String
        Public Property description As String
        Public Property price As Decimal
        Public Property discount As String
        Public Property reference As String
        Public Property quantity As String
        Public Property id As Integer
        Public Property tax As List(Of AlegraTax)
        Public Property total As Decimal
    End Class

    ''' <summary>
    ''' amount is a Single and percentage a String; AlegraToTrans copies them into Monto and MtoTax,
    ''' and name into CodTaxs.
    ''' </summary>
    Class AlegraTax
        Public Property id As String
        Public Property name As String
        Public Property percentage As String
        Public Property description As String
        Public Property status As String
        Public Property type As String
        Public Property categoryFavorable As cCategoryfavorable
        Public Property categoryToBePaid As cCategorytobepaid
        Public Property amount As Single
    End Class

    ''' <summary>
    ''' Account category shapes that Newtonsoft fills as part of each tax entry.
    ''' </summary>
    Class cCategoryfavorable
        Public Property id As String
        Public Property idParent As String
        Public Property name As String
        Public Property code As String
        Public Property description As String
        Public Property type As String
        Public Property _readOnly As Boolean
        Public Property nature As String
        Public Property blocked As String
        Public Property categoryRule As cCategoryrule
    End Class

    Class cCategoryrule
        Public Property id As String
        Public Property name As String
        Public Property key As String
    End Class

    Class cCategorytobepaid
        Public Property id As String
        Public Property idParent As String
        Public Property name As String
        Public Property code As Object
        Public Property description As String
        Public Property type As String
        Public Property _readOnly As Boolean
        Public Property nature As String
        Public Property blocked As String
        Public Property categoryRule As cCategoryrule
    End Class

#End Region

End Class
