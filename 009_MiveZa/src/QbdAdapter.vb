' Sends qbXML requests to QuickBooks through the request processor, turns each XML reply into JSON
' with Json.NET, binds it to the nested response classes, and maps invoices and credit memos into
' cTransERP headers, item lines, tax lines and client data. Every query goes through post, which
' opens a connection and a session for that one call, rewrites the qbXML version header to the one
' picked by getQBDRVersion, and ends the session in its Finally block. getEncabezados lists
' transactions for the spooler through getQBDTrans and QBDToLTrans. ObtenerDatos builds one full
' transaction by calling getCliente, getQBDTrans, getItems and QBDToTrans in that order.
' QBDObjectToList handles replies that hold either one record or many.
Imports QBXMLRP2Lib
Imports System.Xml
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports CydeTra.Extensiones.Extensiones
Imports CydeTra
Imports TalteRex.Extensiones
Imports TalteRex
Imports TalteRex.Constantes.Constantes
Imports App

Public Class QbdAdapter

#Region "3. Variables de entorno"

    ''' <summary>
    ''' getQBDRVersion checks this value. While it is empty, the version is worked out again on each
    ''' call.
    ''' </summary>
    Private Shared sQBDRVersion As String = ""

    ' Numbers and zero amounts of the mapping, the TipoFac of invoices and credit memos, branch, station and
    ' unit codes, the Panama country code, the qbXML date format, messages, and the qbXML request version of
    ' each QuickBooks year (getQBDRVersion).
    Private Const cDECERO As Decimal = 0D
    Private Const cCERO As Short = 0
    Private Const cUNO As Short = 1
    Private Const nCERO As Integer = 0
    Private Const nUNO As Integer = 1
    Private Const nDOS As Integer = 2
    Private Const nTRES As Integer = 3
    Private Const nCUATRO As Integer = 4
    Private Const nCINCO As Integer = 5
    Private Const nSEIS As Integer = 6
    Private Const nSIETE As Integer = 7
    Private Const nOCHO As Integer = 8
    Private Const nCUARENTA As Integer = 40
    Private Const tFACTURA As String = "F"
    Private Const tNOTADECREDITO As String = "D"
    Private Const tCO002 As String = "00002"
    Private Const tFACT As String = "QBD"
    Private Const sCant As String = "UND"
    Private Const PCTCCPana As String = "PAN"
    Private Const FormatoFecha As String = "yyyy-MM-dd"
    Private Const _NO_HAY_FACTURAS As String = "No hay facturas"
    Private Const _ERROR As String = "Error"
    Private Const D2002 As String = "1"
    Private Const D2003 As String = "2"
    Private Const D2004 As String = "3"
    Private Const D2005 As String = "4"
    Private Const D2006 As String = "5"
    Private Const D2007 As String = "6"
    Private Const D2008 As String = "7"
    Private Const D2009 As String = "8"
    Private Const D2010 As String = "9"
    Private Const D2011 As String = "10"
    Private Const D2012 As String = "11"
    Private Const D2013 As String = "12"
    Private Const D2014 As String = "13"
    Private Const D2017 As String = "13"
    Private Const D2018 As String = "13"
    Private Const D2038 As String = "16"

#End Region

#Region "1. Clases de Respuestas"

    Public Class cCompanyqueryrs
        Public Property CompanyRet As cCompanyret
    End Class
    Public Class cCompanyret
        Public Property IsSampleCompany As String
        Public Property CompanyName As String
        Public Property LegalCompanyName As String
    End Class

    Public Class cCustomerQueryRs
        <JsonProperty(PropertyName:="@statusMessage")>
        Public Property statusMessage As String
        Public Property CustomerRet As cCustomerRet
    End Class
    Public Class cCustomerRet
        Public Property ListID As String
        Public Property FullName As String
        Public Property Phone As String
        Public Property Fax As String
        Public Property Email As String
    End Class
    Public Class cHostqueryrs
        Public Property HostRet As cHostret
    End Class
    Public Class cHostret
        Public Property ProductName As String
        Public Property MajorVersion As String
        Public Property MinorVersion As String
        Public Property Country As String
        Public Property SupportedQBXMLVersion As List(Of String)
        Public Property IsAutomaticLogin As String
        Public Property QBFileMode As String

        ''' <summary>
        ''' Returns the highest entry of SupportedQBXMLVersion by numeric value, formatted as text.
        ''' Entries that do not parse count as Decimal.MinValue, so they lose to any number. For
        ''' example, {"13.0","x","16.0"} gives "16.0". The result is Nothing when the list is
        ''' missing or empty. getHost turns this text into an integer.
        ''' </summary>
        Public ReadOnly Property MaxSupportedQBXMLVersion As String
            Get
                If SupportedQBXMLVersion IsNot Nothing AndAlso SupportedQBXMLVersion.Any() Then
                    Return SupportedQBXMLVersion.Max(Function(s) If(Decimal.TryParse(s, Nothing), Decimal.Parse(s), Decimal.MinValue)).ToString()
                Else
                    Return Nothing
                End If
            End Get
        End Property
    End Class
    Public Class cInvoicequeryrs
        <JsonProperty(PropertyName:="@statusMessage")>
        Public Property statusMessage As String
        ''' <summary>
        ''' Typed as Object because Json.NET's XML conversion turns one InvoiceRet element into a
        ''' JSON object and several into an array. lInvoiceRet normalises both cases.
        ''' </summary>
        Public Property InvoiceRet As Object
        Public ReadOnly Property lInvoiceRet As List(Of cInvoiceret)
            Get
                Dim lRes As List(Of cInvoiceret) = QBDObjectToList(Of cInvoiceret)(InvoiceRet)
                Return lRes
            End Get
        End Property
    End Class
    Public Class cInvoiceret
        ''' <summary>
        ''' Tipo is not part of the qbXML reply. getQBDTrans fills it with the requested TipoFac
        ''' ("F" or "D") so that later mapping knows the document kind.
        ''' </summary>
        Public Property Tipo As String
        Public Property TxnID As String
        Public Property TimeCreated As DateTime
        Public Property TimeModified As DateTime
        Public Property EditSequence As String
        Public Property TxnNumber As Long
        Public Property CustomerRef As cCustomerref
        Public Property ARAccountRef As cAraccountref
        Public Property TemplateRef As cTemplateref
        Public Property TxnDate As DateTime
        Public Property RefNumber As String
        Public Property BillAddress As cBilladdress
        Public Property BillAddressBlock As cBilladdress
        Public Property ShipAddress As cBilladdress
        Public Property ShipAddressBlock As cBilladdress
        Public Property IsPending As String
        Public Property PONumber As String
        Public Property IsFinanceCharge As String
        Public Property DueDate As DateTime
        Public Property ShipDate As String
        Public Property Subtotal As Decimal
        Public Property ItemSalesTaxRef As cItemsalestaxref
        Public Property SalesTaxPercentage As Decimal
        Public Property SalesTaxTotal As Decimal
        Public Property AppliedAmount As String
        Public Property BalanceRemaining As Decimal
        Public Property Memo As String
        Public Property CreditRemaining As Decimal
        Public Property IsPaid As String
        Public Property IsToBePrinted As String
        Public Property IsToBeEmailed As String
        Public Property CustomerSalesTaxCodeRef As cCustomersalestaxcoderef
        ''' <summary>
        ''' Object for the same one-or-many reason as InvoiceRet. Read the lines through
        ''' lInvoiceLineRet.
        ''' </summary>
        Public Property InvoiceLineRet As Object
        Public ReadOnly Property lInvoiceLineRet As List(Of cInvoicelineret)
            Get
                Dim lRes As List(Of cInvoicelineret) = QBDObjectToList(Of cInvoicelineret)(InvoiceLineRet)
                Return lRes
            End Get
        End Property
    End Class
    Public Class cCustomerref
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cAraccountref
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cTemplateref
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cBilladdress
        Public Property Addr1 As String
        Public Property Addr2 As String
        Public Property Addr3 As String
    End Class
    Public Class cItemsalestaxref
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cCustomersalestaxcoderef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cInvoicelineret
        Public Property TxnLineID As String
        Public Property ItemRef As cItemref
        Public Property [Desc] As String
        Public Property Quantity As Decimal
        Public Property Rate As Decimal
        Public Property Amount As Decimal
        Public Property Other1 As String
        Public Property Other2 As String
        Public Property SalesTaxCodeRef As cSalesTaxCodeRef
    End Class
    Public Class cItemref
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cItemInventoryQueryRs
        <JsonProperty(PropertyName:="@statusMessage")>
        Public Property statusMessage As String
        Public Property ItemInventoryRet As Object
        Public ReadOnly Property lItemInventoryRet As List(Of cItemRet)
            Get
                Dim lRes As List(Of cItemRet) = QBDObjectToList(Of cItemRet)(ItemInventoryRet)
                Return lRes
            End Get
        End Property
    End Class
    Public Class cItemQueryRs
        <JsonProperty(PropertyName:="@statusMessage")>
        Public Property statusMessage As String
        Public Property ItemServiceRet As Object
        Public Property ItemNonInventoryRet As Object
        Public Property ItemOtherChargeRet As Object
        Public Property ItemInventoryRet As Object
        Public Property ItemInventoryAssemblyRet As Object
        Public Property ItemFixedAssetRet As Object
        Public Property ItemSubtotalRet As Object
        Public Property ItemDiscountRet As Object
        Public Property ItemPaymentRet As Object
        Public Property ItemSalesTaxRet As Object
        Public Property ItemSalesTaxGroupRet As Object
        Public Property ItemGroupRet As Object
        ''' <summary>
        ''' Merges the service, non-inventory, other-charge, inventory, inventory-assembly and
        ''' fixed-asset results into one list, in that order. The subtotal, discount, payment,
        ''' sales-tax, sales-tax-group and group results are left out. Items of those kinds
        ''' therefore are never found by the CPBS lookup in QBDToTrans.
        ''' </summary>
        Public ReadOnly Property lItemQueryRs As List(Of cItemRet)
            Get
                Dim res As New List(Of cItemRet)
                res.AddRange(QBDObjectToList(Of cItemRet)(ItemServiceRet))
                res.AddRange(QBDObjectToList(Of cItemRet)(ItemNonInventoryRet))
                res.AddRange(QBDObjectToList(Of cItemRet)(ItemOtherChargeRet))
                res.AddRange(QBDObjectToList(Of cItemRet)(ItemInventoryRet))
                res.AddRange(QBDObjectToList(Of cItemRet)(ItemInventoryAssemblyRet))
                res.AddRange(QBDObjectToList(Of cItemRet)(ItemFixedAssetRet))
                Return res
            End Get
        End Property
    End Class
    Public Class cRespQBD
        Public Property QBXML As ResponseBody
    End Class
    Public Class ResponseBody
        Public Property QBXMLMsgsRs As MessagesResponse
    End Class
    ''' <summary>
    ''' Used two ways. Deserialisation fills the *QueryRs members from a reply. ObtenerDatos fills
    ''' lInvoiceret, ItemQueryRs, CustomerQueryRs and Tipo by hand to gather the results of separate
    ''' requests before calling QBDToTrans.
    ''' </summary>
    Public Class MessagesResponse
        Public Property InvoiceQueryRs As cInvoicequeryrs
        Public Property lInvoiceret As List(Of cInvoiceret)
        Public Property CustomerQueryRs As cCustomerQueryRs
        Public Property ItemInventoryQueryRs As cItemInventoryQueryRs
        Public Property ItemQueryRs As cItemQueryRs
        Public Property CompanyQueryRs As cCompanyqueryrs
        Public Property HostQueryRs As cHostqueryrs
        Public Property Tipo As String
    End Class
    Public Class cItemRet
        Public Property ListID As String
        Public Property TimeCreated As DateTime
        Public Property TimeModified As DateTime
        Public Property EditSequence As String
        Public Property Name As String
        Public Property FullName As String
        Public Property IsActive As String
        Public Property Sublevel As String
        Public Property SalesTaxCodeRef As cSalesTaxCodeRef
        Public Property SalesDesc As String
        Public Property SalesPrice As String
        Public Property IncomeAccountRef As cIncomeAccountRef
        Public Property PurchaseDesc As String
        Public Property PurchaseCost As String
        Public Property COGSAccountRef As cCOGSAccountRef
        Public Property PrefVendorRef As cPrefVendorRef
        Public Property AssetAccountRef As cAssetAccountRef
        Public Property ReorderPoint As String
        Public Property QuantityOnHand As String
        Public Property AverageCost As String
        Public Property QuantityOnOrder As String
        Public Property QuantityOnSalesOrder As String
        Public Property ParentRef As cParentRef
        Public Property UnitOfMeasureSetRef As cUnitOfMeasureSetRef
        Public Property DataExtRet As Object
        Public ReadOnly Property lDataExtRet As List(Of cDataExtRet)
            Get
                Dim lRes As List(Of cDataExtRet) = QBDObjectToList(Of cDataExtRet)(DataExtRet)
                Return lRes
            End Get
        End Property

        ''' <summary>
        ''' Value of the first DataExt entry named "CPBS" on this item, or Nothing when there is
        ''' none. QBDToTrans stores it as Descrip10 of the item line.
        ''' </summary>
        Public ReadOnly Property CPBS As String
            Get
                Return lDataExtRet.Where(Function(ddtr) ddtr.DataExtName = "CPBS").FirstOrDefault()?.DataExtValue
            End Get
        End Property
    End Class
    Public Class cIncomeAccountRef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cCOGSAccountRef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cPrefVendorRef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cAssetAccountRef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cParentRef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cUnitOfMeasureSetRef
        Public Property ListID As String
        Public Property FullName As String
    End Class
    Public Class cDataExtRet
        Public Property OwnerID As String
        Public Property DataExtName As String
        Public Property DataExtType As String
        Public Property DataExtValue As String
    End Class
    Public Class cSalesTaxCodeRef
        Public Property ListID As String
        Public Property FullName As String
    End Class

#End Region

#Region "2. Metodos Generales de Uso con API de Quickbooks"
    ''' <summary>
    ''' Asks for the company record. The request tag is "Company", so post applies the configured
    ''' version. The result is a blank cCompanyret when the reply could not be bound.
    ''' </summary>
    Public Shared Function getCompany(oAConfig As cConfig) As cCompanyret
        Dim sQXML As String = "<?xml version='1.0' encoding='utf-8'?><?qbxml version='13.0'?>
                        <QBXML>
                        <QBXMLMsgsRq onError='continueOnError'>
                        <CompanyQueryRq requestID='1'/>
                        </QBXMLMsgsRq>
                        </QBXML>"
        Dim sRes As String = post(sQXML, oAConfig, "Company")
        Dim oRes As cRespQBD = sRes.toObj(Of cRespQBD)
        If oRes IsNot Nothing Then
            Dim oCompanyret As cCompanyret = oRes.QBXML.QBXMLMsgsRs.CompanyQueryRs.CompanyRet
            Return oCompanyret
        Else
            Return New cCompanyret
        End If
    End Function
    ''' <summary>
    ''' Looks up one customer by ListID. The code is XML-escaped so characters such as &amp; or &lt;
    ''' cannot break the request. QBDToTrans later reads Fax, Phone and Email from CustomerRet, so a
    ''' missing customer shows up there.
    ''' </summary>
    Public Shared Function getCliente(sCodClie As String, oAConfig As cConfig) As cCustomerQueryRs
        Dim sAppName As String = oAConfig.oOtraFuenteDatos.Credenciales(1)
        Dim sQXML As String = $"<?xml version='1.0' encoding='utf-8'?><?qbxml version='13.0'?>
                        <QBXML>
                        <QBXMLMsgsRq onError='continueOnError'>
                        <CustomerQueryRq requestID='1'>
                        <ListID >{System.Security.SecurityElement.Escape(sCodClie)}</ListID>
                        </CustomerQueryRq>
                        </QBXMLMsgsRq>
                        </QBXML>"
        Dim sRes As String = post(sQXML, oAConfig, "Customer")

        Dim oRes As cRespQBD = sRes.toObj(Of cRespQBD)

        Dim oCustomerQueryRs As cCustomerQueryRs = oRes.QBXML.QBXMLMsgsRs.CustomerQueryRs
        Return oCustomerQueryRs
    End Function

    ''' <summary>
    ''' With an empty oTran.Numero this works in spooler mode. It reads the last processed numbers
    ''' for invoices ("F") and credit memos ("D"), then queries each kind from those numbers onward.
    ''' With a Numero it fetches just that document. Both kinds go into one list, which QBDToLTrans
    ''' maps to headers.
    ''' </summary>
    Public Shared Function getEncabezados(oConfig As CydeTra.cConfig, oTran As cTransaccion) As List(Of cTransERP)
        Dim lEncaERP As New List(Of cTransERP)

        Dim iUltNumReal As Long = 0
        Dim iUltNumRealOri As Long = 0

        Dim lInvoiceretr As New List(Of cInvoiceret)
        If oTran.Numero.Length = 0 Then

            iUltNumReal = SpoolerQueries.getUltimoONumero(tFACTURA, oConfig)
            iUltNumRealOri = SpoolerQueries.getUltimoONumero(tNOTADECREDITO, oConfig)
            ' A negative last invoice number stops the spooler and tells the user there are no
            ' invoices. Credit memos are not queried in that case either.
            If iUltNumReal < 0 Then
                FiscalGlobals.SpoolerRunning = False
                MsgBox(_NO_HAY_FACTURAS, MsgBoxStyle.OkOnly, "Aviso")
                Return New List(Of cTransERP)
            End If
            ' oTran is the caller's object and is changed here. After both queries it holds Tipo
            ' "D" and the credit-memo starting number.
            oTran.Numero = ""
            oTran.Tipo = tFACTURA
            oTran.oNumero = iUltNumReal
            lInvoiceretr.AddRange(getQBDTrans(oTran, oConfig))
            oTran.Tipo = tNOTADECREDITO
            oTran.oNumero = iUltNumRealOri
            lInvoiceretr.AddRange(getQBDTrans(oTran, oConfig))
        Else
            lInvoiceretr.AddRange(getQBDTrans(oTran, oConfig))
        End If

        lEncaERP = QBDToLTrans(lInvoiceretr)
        Return lEncaERP
    End Function
    ''' <summary>
    ''' Finds the highest qbXML version the host supports and returns it as an integer. For example,
    ''' "16.0" becomes 16. The empty table name makes post keep the fixed 13.0 header. This is
    ''' needed because getQBDRVersion calls this method, and a named table would make post call
    ''' getQBDRVersion again without end.
    ''' </summary>
    Public Shared Function getHost(oAConfig As cConfig) As Short
        Dim sQXML As String = $"<?xml version='1.0' encoding='utf-8'?><?qbxml version='13.0'?>
                            <QBXML>
                            <QBXMLMsgsRq onError='continueOnError'>
                            <HostQueryRq requestID='1'/>
                            </QBXMLMsgsRq>
                            </QBXML>"

        Dim sRes As String = post(sQXML, oAConfig, "")
        Dim oRes As cRespQBD = sRes.toObj(Of cRespQBD)

        If oRes IsNot Nothing Then
            Dim oQRet As cHostret = oRes.QBXML.QBXMLMsgsRs.HostQueryRs.HostRet
            Return CInt(oQRet.MaxSupportedQBXMLVersion.Trim())
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Queries invoices, with their lines, either by RefNumber or by transaction date from 30 days
    ''' before now. It tags each result with oTran.Tipo. In number mode it returns every match. In
    ''' spooler mode it keeps only TxnNumber &gt;= oTran.oNumero, so with oNumero 120 it returns
    ''' 120, 121 and later. When Numero is empty and oNumero is 0 or less, or post returns nothing,
    ''' the result is an empty list.
    ''' </summary>
    Public Shared Function getQBDTrans(oTran As cTransaccion, oConfig As cConfig) As List(Of cInvoiceret)
        Dim sAppName = oConfig.oOtraFuenteDatos.Credenciales(1)
        Dim sCampos = If(oTran.Tipo = tFACTURA, "CreditMemoLineRet", "InvoiceLineRet")
        Dim sxFoperador = ""
        Dim sQXML As String
        If oTran.Numero.Length <> 0 Then
            ' Escaped for the same reason as the customer ListID, because the document number is
            ' placed directly into the XML.
            sxFoperador = $"<RefNumber>{System.Security.SecurityElement.Escape(oTran.Numero)}</RefNumber>"
        Else
            ' The date window is only the date part, in "yyyy-MM-dd" form. For example, a run on
            ' the 31st of a month asks from the 1st.
            Dim dDiaI = DateAdd(DateInterval.Day, -30, Now)
            Dim sDiaI = dDiaI.ToString(FormatoFecha)
            sxFoperador = $"<FromTxnDate>{sDiaI}</FromTxnDate>" 'Se envia desde hace 30 dias
        End If

        sQXML = $"
            <?xml version='1.0' encoding='utf-8'?>
            <?qbxml version='13.0'?>
            <QBXML>
            <QBXMLMsgsRq onError='continueOnError'>
	            <InvoiceQueryRq requestID='{sCampos}'>
		            {sxFoperador}
		            <IncludeLineItems >true</IncludeLineItems>
		            <OwnerID>{sCampos}</OwnerID>
	            </InvoiceQueryRq>
            </QBXMLMsgsRq>
            </QBXML>
            "

        Dim sRes As String = post(sQXML, oConfig, "QBDTrans")
        If sRes.Length > 0 Then
            Dim oResp As cRespQBD = sRes.toObj(Of cRespQBD)
            Dim lRes As List(Of cInvoiceret) = oResp.QBXML.QBXMLMsgsRs.InvoiceQueryRs.lInvoiceRet
            ' Sets Tipo on every returned record before filtering, so both branches below return
            ' tagged records.
            lRes.ForEach(Sub(i) i.Tipo = oTran.Tipo)
            If oTran.Numero.Length > 0 Then
                Return lRes
            ElseIf oTran.oNumero > 0 Then
                Dim lResNumerosIguales = lRes.Where(Function(t) t.TxnNumber >= oTran.oNumero).ToList
                Return lResNumerosIguales
            End If
        Else
            SharedServices.TextLogger.TXTLogJson("No se encontro transacciones en QBD")
        End If


        Return New List(Of cInvoiceret)
    End Function

    ''' <summary>
    ''' Builds one ItemQueryRq with a ListID element for each line of the first transaction only.
    ''' Lines without an ItemRef ListID are skipped, and repeated IDs are sent as often as they
    ''' occur. The caller must pass a non-empty list, because index 0 is read directly.
    ''' </summary>
    Public Shared Function getItems(lQBDTrans As List(Of cInvoiceret), oAConfig As cConfig) As cItemQueryRs
        Dim sAppName = oAConfig.oOtraFuenteDatos.Credenciales(1)
        Dim sw = lQBDTrans(0).lInvoiceLineRet
        Dim sLitems = sw.Where(Function(itmInLinRet) Not String.IsNullOrEmpty(itmInLinRet.ItemRef?.ListID)).Select(Function(itmInLinRet) itmInLinRet.ItemRef.ListID).ToList()
        Dim sItems As String = String.Join(Environment.NewLine, sLitems.Select(Function(f) $"<ListID >{f}</ListID>"))
        Dim sQXML As String = $"<?xml version='1.0' encoding='utf-8'?><?qbxml version='13.0'?>
                                <QBXML>
                                <QBXMLMsgsRq onError='continueOnError'>
                                <ItemQueryRq requestID='1'>
                                {sItems}
                                </ItemQueryRq>
                                </QBXMLMsgsRq>
                                </QBXML>"

        Dim sRes As String = post(sQXML, oAConfig, "Item")
        Dim oRes As cRespQBD = sRes.toObj(Of cRespQBD)

        Dim oItemQueryRs As cItemQueryRs = oRes.QBXML.QBXMLMsgsRs.ItemQueryRs
        Return oItemQueryRs
    End Function
    ''' <summary>
    ''' Picks the qbXML version that post writes into the request header. Credenciales(1) holds the
    ''' year or the version number. An empty value asks the host through getHost. A year of 2002 or
    ''' later is mapped through the table, and a year not in it falls back to D2008. A value from 1
    ''' to 1999 is used as the version itself. Anything else keeps D2008. Examples: "2019" gives
    ''' "version='16'", "2015" gives "version='13'", "12" gives "version='12'", and "abc" gives
    ''' "version='7'".
    ''' </summary>
    Public Shared Function getQBDRVersion(oAConfig As cConfig)
        Dim sAppName = oAConfig.oOtraFuenteDatos.Credenciales(1)
        Dim sVer = D2008
        If String.IsNullOrEmpty(sQBDRVersion) Then
            If String.IsNullOrEmpty(sAppName) Then
                sVer = getHost(oAConfig) 'Auto-detected
            Else
                Dim iVer = If(IsNumeric(sAppName), CInt(sAppName), 0)
                If iVer >= 2002 Then
                    Dim mapeoVersiones As New Dictionary(Of Integer, String) From {
                        {2002, D2002},
                        {2003, D2003},
                        {2004, D2004},
                        {2005, D2005},
                        {2006, D2006},
                        {2007, D2007},
                        {2008, D2008},
                        {2009, D2009},
                        {2010, D2010},
                        {2011, D2011},
                        {2012, D2012},
                        {2013, D2013},
                        {2014, D2014},
                        {2015, D2014},
                        {2016, D2014},
                        {2017, D2017},
                        {2018, D2018},
                        {2019, D2038},
                        {2020, D2038},
                        {2021, D2038},
                        {2022, D2038},
                        {2023, D2038},
                        {2024, D2038}
                    }

                    Dim versionBase = If(mapeoVersiones.ContainsKey(iVer), mapeoVersiones(iVer), D2008)
                    sVer = versionBase
                ElseIf iVer >= 1 AndAlso iVer < 2000 Then
                    sVer = iVer
                End If
            End If
        End If
        ' CInt expects sVer to hold a whole number. The table values and the host result both do.
        Dim xRes = $"version='{CInt(sVer)}'"
        Return xRes
    End Function
    ''' <summary>
    ''' Loads one document fully. It gets the customer by CodClie, the transaction by TipoFac and
    ''' NumeroD, and the items named on its lines. These are gathered into a MessagesResponse and
    ''' mapped by QBDToTrans. When no transaction comes back, a blank cTransERP is returned and no
    ''' items are queried.
    ''' </summary>
    Public Shared Function ObtenerDatos(oTF As cCydeTra) As cTransERP
        Dim oTEntrada = oTF.oTransERP
        Dim oAConfig = oTF.oConfig

        Dim oTrans As New cTransERP
        '1. Obtener datos de encabezado
        Dim oClientret = getCliente(oTEntrada.CodClie, oAConfig)
        Dim oTransaccion As New cTransaccion With {.Tipo = oTEntrada.TipoFac, .Numero = oTEntrada.NumeroD}
        Dim lInvoiceRet As List(Of cInvoiceret) = getQBDTrans(oTransaccion, oAConfig)
        If lInvoiceRet.Count > 0 Then
            Dim oCItemQueryRs = getItems(lInvoiceRet, oAConfig)
            Dim oQuickbooksRS As New MessagesResponse With {
                .lInvoiceret = lInvoiceRet,
                .ItemQueryRs = oCItemQueryRs,
                .CustomerQueryRs = oClientret,
                .Tipo = oTEntrada.TipoFac
            }
            ' With auditing on, the gathered responses are written as JSON to a file before
            ' mapping. The same data can then be examined when a mapping fails.
            If FiscalGlobals.AuditEnabled Then
                Dim sQBDRes = oQuickbooksRS.toJson
                SharedServices.TextLogger.WriteTextFile($"QBD_{FiscalGlobals.ErrorLogPath}_Response.txt", sQBDRes)
            End If

            oTrans = QBDToTrans(oQuickbooksRS, oAConfig)
        End If
        Return oTrans
    End Function
    ''' <summary>
    ''' Runs one qbXML request and returns the reply as JSON, or an empty string. Each call opens
    ''' its own connection and session, and the Finally block ends and closes them again. The text
    ''' "version='13.0'" in the request is replaced by the version from getQBDRVersion. An empty
    ''' sTabla skips that step and also suppresses the error message box. A failure also stops the
    ''' spooler.
    ''' </summary>
    Public Shared Function post(sQXML As String, oAConfig As cConfig, sTabla As String) As String
        Dim QBDRVersion As String = If(sTabla <> "", getQBDRVersion(oAConfig), "version='13.0'")
        Dim sessionManager As RequestProcessor2 = New RequestProcessor2()
        Dim ticket As String = Nothing
        Try

            'Call connection methods to establish and initialize the connection.
            sessionManager.OpenConnection2("", "GarnoVio Fiscal", QBXMLRPConnectionType.localQBDLaunchUI)
            Dim sAppName As String = oAConfig.oOtraFuenteDatos.Credenciales(0)
            ' Credenciales(0) is given to BeginSession as the company file. The file-mode flag
            ' accepts whatever mode the file is already open in.
            ticket = sessionManager.BeginSession(sAppName, QBFileMode.qbFileOpenDoNotCare)
            Dim sQXML_ = sQXML.Replace("version='13.0'", QBDRVersion) 'Aplicar la version seleccionada
            Dim sQBDRes As String = sessionManager.ProcessRequest(ticket, sQXML_)

            ' Both a response without "<QBXML>" and any exception make post return an empty string.
            ' Callers must handle "" as well as real JSON.
            If sQBDRes.Contains("<QBXML>") Then
                Dim xmlDoc As New XmlDocument
                xmlDoc.LoadXml(sQBDRes)

                ' Json.NET writes XML attributes as "@name" properties. Stripping "@" from Count,
                ' xmlns, timeCreated and timeModified lets those values bind to plain properties.
                ' statusMessage keeps its "@" and is mapped by JsonProperty on the response
                ' classes.
                Dim sjson As String = JsonConvert.SerializeXmlNode(xmlDoc)
                sjson = sjson.Replace("@Count", "Count").Replace("@xmlns", "xmlns").Replace("@timeCreated", "TimeCreated").Replace("@timeModified", "TimeModified")


                If FiscalGlobals.AuditEnabled Then SharedServices.TextLogger.WriteTextFile($"QBDR_{FiscalGlobals.ErrorLogPath}_{sTabla}.txt", sjson)
                Return sjson

            Else
                Return ""

            End If

        Catch ex As Exception
            Dim sMensError = $"Error al obtener datos para la tabla {sTabla} de QBD: {ex.Message}"
            If sTabla <> "" Then MsgBox(sMensError, MsgBoxStyle.OkOnly, _ERROR)
            SharedServices.TextLogger.TXTLogJson(sMensError)
            FiscalGlobals.SpoolerRunning = False
            Return ""
        Finally
            'End session and close connection.
            Try
                ' EndSession is called only when BeginSession returned a ticket, while
                ' CloseConnection is always attempted. Errors during cleanup are only logged, so
                ' they never hide the method's result.
                If Not String.IsNullOrEmpty(ticket) Then
                    sessionManager.EndSession(ticket)
                End If
                sessionManager.CloseConnection()
            Catch ex As Exception
                SharedServices.TextLogger.TXTLogJson("Error al liberar recursos de Web Service: " & ex.Message)
            End Try

        End Try
    End Function

    ''' <summary>
    ''' Works out the tax code set and TipoIVA for one taxed line. In Panama the choice follows the
    ''' invoice's sales-tax item name: "16% " gives 2 and "18% " gives 3, with the trailing space.
    ''' Elsewhere the choice follows the percentage: 10 gives 2 and 15 gives 3. Any other value
    ''' gives 1. The amount is always percentage/100 times the line amount, for example 7% of 200 =
    ''' 14.
    ''' </summary>
    Public Shared Function getItemTax(dAmount As Decimal, sCodtax As String, dTaxPercentage As Decimal, oAConf As cConfig) As cTax
        Dim sCodTaxs = ""
        Dim iTipoIVA = 1

        Select Case oAConf.CodPais
            Case PCTCCPana
                sCodTaxs = "ITBMS_TFHKA"

                Select Case sCodtax
                    Case "16% "
                        iTipoIVA = 2
                    Case "18% "
                        iTipoIVA = 3
                    Case Else
                        iTipoIVA = 1
                End Select
            Case Else
                sCodTaxs = "CADENA-VARIOS_TFHKA"
                Select Case dTaxPercentage
                    Case 10
                        iTipoIVA = 2
                    Case 15
                        iTipoIVA = 3
                    Case Else
                        iTipoIVA = 1
                End Select


        End Select

        Dim oRes As New cTax With {.CodTaxs = sCodTaxs, .Monto = (dTaxPercentage / 100) * dAmount, .TipoIVA = iTipoIVA}
        Return oRes

    End Function

    ''' <summary>
    ''' Builds the document number from the first transaction's RefNumber. Outside Panama it is
    ''' returned unchanged. In Panama a RefNumber that already starts with a known prefix is kept.
    ''' Otherwise the template name is prepended if it starts with one, and if not, the part of the
    ''' customer's Fax before the first '.'. For example, RefNumber "1045" with template "PFX03"
    ''' gives "PFX031045", and with Fax "PFX07.88" it gives "PFX071045". With no transaction the
    ''' result is "".
    ''' </summary>
    Public Shared Function getNumeroD(oQbdrmsgsrs As MessagesResponse, oAConf As cConfig) As String
        Dim oInvoiceret = oQbdrmsgsrs.lInvoiceret.FirstOrDefault
        If oInvoiceret Is Nothing Then Return ""
        Dim sNumeroD As String = oInvoiceret.RefNumber
        Select Case oAConf.CodPais
            Case PCTCCPana
                Dim lPrefijos As New List(Of String) From {"PFX01", "PFX02", "PFX03", "PFX04", "PFX05", "PFX06", "PFX07", "PFX08", "PFX09", "PFX10"}
                Dim sPlantilla As String = If(oInvoiceret.TemplateRef?.FullName, "")
                Dim sFax As String = If(oQbdrmsgsrs.CustomerQueryRs?.CustomerRet?.Fax, "")
                Dim sPrefijoFax As String = sFax.Split("."c).FirstOrDefault
                If lPrefijos.Any(Function(p) sNumeroD.StartsWith(p)) Then Return sNumeroD
                If lPrefijos.Any(Function(p) sPlantilla.StartsWith(p)) Then Return sPlantilla & sNumeroD
                If lPrefijos.Any(Function(p) sPrefijoFax.StartsWith(p)) Then Return sPrefijoFax & sNumeroD
                Return sNumeroD
        End Select
        Return sNumeroD
    End Function
    ''' <summary>
    ''' Normalises a one-or-many JSON value to a List(Of T). A JObject is one element and a JArray
    ''' is many. Nothing, or any other kind of token, gives an empty list. The return type is
    ''' Object, so callers depend on implicit conversion to List(Of T).
    ''' </summary>
    Public Shared Function QBDObjectToList(Of T)(oQDB As Object) As Object
        Dim lRes As New List(Of T)
        If oQDB IsNot Nothing Then
            If TypeOf oQDB Is JObject Then
                Dim oQBDR As T = oQDB.ToString.toObj(Of T)
                lRes.Add(oQBDR)
            ElseIf TypeOf oQDB Is JArray Then
                Dim oQBDRr As List(Of T) = oQDB.ToString.toObj(Of List(Of T))
                lRes.AddRange(oQBDRr)
            End If
        End If

        Return lRes
    End Function
    ''' <summary>
    ''' Maps each record to a light header for the spooler list: number, type, customer name and
    ''' code, date and amounts. MtoTotal is Subtotal plus SalesTaxTotal, so 100 and 7 give 107.
    ''' Fields such as address, phone and notes stay blank here. QBDToTrans fills those when the
    ''' document is processed. Every record needs a CustomerRef.
    ''' </summary>
    Public Shared Function QBDToLTrans(lTranA As List(Of cInvoiceret)) As List(Of cTransERP)
        Dim lRes As New List(Of cTransERP)
        For Each oTrRec As cInvoiceret In lTranA
            Dim oTrans As New cTransERP
            Dim sTipoTran As String = oTrRec.Tipo
            Dim scust = oTrRec.CustomerRef.FullName
            With oTrans
                .ONumero = oTrRec.TxnNumber
                .CodSucu = tCO002
                .TipoFac = sTipoTran
                .NumeroD = oTrRec.RefNumber
                .FechaE = oTrRec.TxnDate
                .ID3 = ""
                .Descrip = scust
                .Direc1 = ""
                .Telef = ""
                .NroCtrol = ""
                .NumeroR = ""
                .Monto = Decimal.Parse(CStr(oTrRec.Subtotal))
                .MontoItems = cDECERO
                .MontoItemsOri = cDECERO
                .Descuentos = cDECERO
                .TGravable = cDECERO
                .TExento = cDECERO
                .MontoImp = Decimal.Parse(CStr(oTrRec.SalesTaxTotal))
                .RetenIVA = cDECERO
                .Fletes = cDECERO
                .MtoTotal = Decimal.Parse(CStr(oTrRec.Subtotal)) + Decimal.Parse(CStr(oTrRec.SalesTaxTotal))
                .CodClie = oTrRec.CustomerRef.ListID
                .CodUsua = ""
                .CodVend = ""
                .CancelE = cDECERO
                .Contado = cDECERO
                .Credito = cDECERO
            End With
            lRes.Add(oTrans)

        Next
        Return lRes

    End Function

    ''' <summary>
    ''' Turns the first transaction of the gathered responses into a full cTransERP. It produces a
    ''' header, one cItemTrans for each line, a cTax for each taxed line, client data from the
    ''' fiscal catalogue, and for credit memos a reference. CustomerQueryRs.CustomerRet and the
    ''' invoice's CustomerRef must be present, or this throws.
    ''' </summary>
    Public Shared Function QBDToTrans(oQbdrmsgsrs As MessagesResponse, oAConf As cConfig) As cTransERP
        Dim oInvoiceret = oQbdrmsgsrs.lInvoiceret.FirstOrDefault
        Dim oCliente As New cClient With {
            .ID3 = oQbdrmsgsrs.CustomerQueryRs.CustomerRet.Fax,
            .Telef = oQbdrmsgsrs.CustomerQueryRs.CustomerRet.Phone,
            .Email = oQbdrmsgsrs.CustomerQueryRs.CustomerRet.Email}

        Dim sTipoTran As String = oQbdrmsgsrs.Tipo

        Dim oEncaDestino As New cTransERP
        Dim sNumeroD = getNumeroD(oQbdrmsgsrs, oAConf)

        Dim scust = oInvoiceret.CustomerRef.FullName
        Dim oDTRFECHA As Date = oInvoiceret.TxnDate
        ' Keeps the transaction's calendar date but uses the current time of day, because TxnDate
        ' carries only a date.
        oDTRFECHA = oDTRFECHA.Date.Add(TimeOfDay.TimeOfDay)
        Dim scomentario As String = If(oInvoiceret.Memo, "")
        ' The memo, with quotes removed, is cut by SplitXChar(60). Its first nine pieces fill
        ' Notas1 to Notas9, and Notas10 holds the TxnNumber.
        Dim SCO1 = scomentario.deleteQuotes.SplitXChar(60).ToList
        Dim MontoTransa As Decimal = Decimal.Parse(CStr(oInvoiceret.Subtotal)) + Decimal.Parse(CStr(oInvoiceret.SalesTaxTotal))
        With oEncaDestino
            .ONumero = oInvoiceret.TxnNumber
            .CodSucu = tCO002
            .TipoFac = sTipoTran
            .NumeroD = sNumeroD
            .FechaE = oDTRFECHA
            .ID3 = ""
            .Descrip = scust
            .Direc1 = ""
            .Telef = ""
            .NroCtrol = ""
            .NumeroR = ""
            .Monto = Decimal.Parse(CStr(oInvoiceret.Subtotal))
            .MontoItems = cDECERO
            .MontoItemsOri = cDECERO
            .Descuentos = cDECERO
            .TGravable = cDECERO
            .TExento = cDECERO
            .MontoImp = Decimal.Parse(CStr(oInvoiceret.SalesTaxTotal))
            .RetenIVA = cDECERO
            .Fletes = cDECERO
            .MtoTotal = MontoTransa
            ' Left keeps at most 15 characters of the ListID. Left also returns "" rather than
            ' failing when the ListID is Nothing.
            .CodClie = Left(oInvoiceret.CustomerRef.ListID, 15)
            .CodUsua = ""
            .CodVend = ""
            .CancelE = cDECERO
            .Contado = cDECERO
            .Credito = cDECERO
            .CodEsta = tFACT

            .OrdenC = oInvoiceret.PONumber.stIsNullValue
            .Notas1 = SCO1.lGetValue(nCERO)
            .Notas2 = SCO1.lGetValue(nUNO)
            .Notas3 = SCO1.lGetValue(nDOS)
            .Notas4 = SCO1.lGetValue(nTRES)
            .Notas5 = SCO1.lGetValue(nCUATRO)
            .Notas6 = SCO1.lGetValue(nCINCO)
            .Notas7 = SCO1.lGetValue(nSEIS)
            .Notas8 = SCO1.lGetValue(nSIETE)
            .Notas9 = SCO1.lGetValue(nOCHO)
            .Notas10 = $"{oInvoiceret.TxnNumber}".deleteQuotes
            .CodVend = ""
            .DescVend = ""
        End With

        Dim lItemsTrans As New List(Of cItemTrans)
        Dim lTranTaxi As New List(Of cTax)
        Dim iFila As Integer = 0
        For Each oQBDTranDtl1 As cInvoicelineret In oInvoiceret.lInvoiceLineRet
            iFila += 1
            ' Lines without an item ListID get the code "SIN_CODIGO". Such lines also match no
            ' item in the CPBS lookup.
            Dim sItemNFiscal = If(oQBDTranDtl1.ItemRef?.ListID?.Length > 0, oQBDTranDtl1.ItemRef.ListID, "SIN_CODIGO")

            Dim sItemDesc As String = If(oQBDTranDtl1.Desc, "")
            ' Other1 and Other2 are appended as grade and size text. The whole description is then
            ' cut into 40-character pieces for Descrip1 to Descrip9.
            sItemDesc &= $" STD Grade {oQBDTranDtl1.Other1.stIsNullValue} Size {oQBDTranDtl1.Other2.stIsNullValue}"
            Dim lNotas = sItemDesc.deleteQuotes.Trim.SplitXChar(nCUARENTA).ToList
            ' A line counts as exempt when its sales-tax code name is present and is not "Tax", or
            ' when its amount is zero. A missing code counts as "Tax". For example, code "Non" is
            ' exempt, "Tax" with amount 50 is taxed, and "Tax" with amount 0 is exempt.
            Dim esExento = If(oQBDTranDtl1.SalesTaxCodeRef?.FullName, "Tax") <> "Tax" OrElse Math.Abs(oQBDTranDtl1.Amount) <= cDECERO
            Dim CPBS = oQbdrmsgsrs.ItemQueryRs.lItemQueryRs.Where(Function(i) i.ListID = sItemNFiscal).FirstOrDefault()?.CPBS
            Dim oItem As New cItemTrans With {
            .TipoFac = sTipoTran,
            .Numerod = sNumeroD,
            .CodItem = sItemNFiscal,
            .Descrip1 = lNotas.lGetValue(nCERO),
            .Descrip2 = lNotas.lGetValue(nUNO),
            .Descrip3 = lNotas.lGetValue(nDOS),
            .Descrip4 = lNotas.lGetValue(nTRES),
            .Descrip5 = lNotas.lGetValue(nCUATRO),
            .Descrip6 = lNotas.lGetValue(nCINCO),
            .Descrip7 = lNotas.lGetValue(nSEIS),
            .Descrip8 = lNotas.lGetValue(nSIETE),
            .Descrip9 = lNotas.lGetValue(nOCHO),
            .Descrip10 = CPBS.stIsNullValue,
            .Cantidad = Math.Abs(oQBDTranDtl1.Quantity),
            .Precio = Math.Abs(oQBDTranDtl1.Rate),
            .Descuento = Decimal.Zero,
            .NroLinea = iFila,
            .EsExento = If(esExento, nUNO, nCERO),
            .TipoIVA = If(esExento, nCERO, nUNO),
            .Unidad = sCant
        }
            lItemsTrans.Add(oItem)

            ' Only taxed lines get a TaxLine. The item's TipoIVA is then replaced with the type
            ' worked out by getItemTax.
            If Not esExento Then
                ' Reads ItemSalesTaxRef from the invoice, so every taxed line needs that reference
                ' present. With Amount 50 and 7%, Monto is 3.5. MtoTax keeps the percentage, and
                ' TGravable keeps the line amount.
                Dim oTaxTran As cTax = getItemTax(oQBDTranDtl1.Amount, oInvoiceret.ItemSalesTaxRef.FullName, oInvoiceret.SalesTaxPercentage, oAConf)
                Dim oTaxLinea As New cTax With {
                                           .CodSucu = tCO002,
                                           .TipoFac = sTipoTran,
                                           .NumeroD = sNumeroD,
                                           .NroLinea = iFila,
                                           .CodItem = sItemNFiscal,
                                           .CodTaxs = oTaxTran.CodTaxs,
                                           .Monto = oTaxTran.Monto,
                                           .MtoTax = oInvoiceret.SalesTaxPercentage,
                                           .TGravable = oQBDTranDtl1.Amount,
                                           .EsReten = cCERO,
                                           .TipoIVA = oTaxTran.TipoIVA,
                                           .EsPorct = cUNO
                                       }
                With oItem
                    .TipoIVA = oTaxTran.TipoIVA
                End With

                lTranTaxi.Add(oTaxLinea)
            End If


        Next

        oEncaDestino.lItemsTrans = lItemsTrans
        oEncaDestino.lItemsTax = lTranTaxi

        '2 Pasos para procesamiento
        'Busqueda de cliente
        Dim oConsCF = FiscalCatalog.getClienteDatosFiscalesPan(oCliente.ID3)

        ' The ?. stops at a missing ShipAddressBlock and gives Nothing for all three address
        ' lines.
        Dim sdirec1_ = oInvoiceret.ShipAddressBlock?.Addr1.stIsNullValue.deleteQuotes
        Dim sdirec2_ = oInvoiceret.ShipAddressBlock?.Addr2.stIsNullValue.deleteQuotes
        Dim sdirec3_ = oInvoiceret.ShipAddressBlock?.Addr3.stIsNullValue.deleteQuotes

        Dim oClient As New cClient
        With oClient
            .CodClie = oInvoiceret.CustomerRef.ListID.deleteQuotes
            .Descrip = oInvoiceret.CustomerRef.FullName.deleteQuotes
            .ID3 = oConsCF.ID3
            .TipoID3 = oConsCF.TipoID3
            .TipoCli = oConsCF.TipoCli
            .DescripExt = ""
            .Direc1 = sdirec1_
            .Direc2 = sdirec2_
            .Direc3 = sdirec3_
            .Clase = oConsCF.Clase
            .Email = oCliente.Email
            .ZipCode = ""
            .Telef = oCliente.Telef
            .Fax = ""
            .EstadoCod = oConsCF.EstadoCod
            .EstadoDescrip = oConsCF.EstadoDescrip
            .CiudadCod = oConsCF.CiudadCod
            .CiudadDescrip = oConsCF.CiudadDescrip
            .MunicipioCod = oConsCF.MunicipioCod
            .MunicipioDescrip = oConsCF.MunicipioDescrip
            .DigitoVerificador = oConsCF.DigitoVerificador
        End With
        oEncaDestino.oClient = oClient
        oEncaDestino.ID3 = oClient.ID3
        ' Only the first 60 characters of the first address line go into the header.
        oEncaDestino.Direc1 = Left(oClient.Direc1, 60)

        ' Every credit memo gets a reference. In Panama the memo text is used as the number of the
        ' referenced transaction, and the header notes built from that memo are cleared. The
        ' referenced number and date come from getTransNumeroF.
        If sTipoTran = tNOTADECREDITO Then
            oEncaDestino.oReferencia = New cReferencia With {.HaciendaRespuesta = ""}
            If oAConf.CodPais = PCTCCPana Then
                With oEncaDestino
                    .Notas1 = ""
                    .Notas2 = ""
                    .Notas3 = ""
                    .Notas4 = ""
                    .Notas5 = ""
                    .Notas6 = ""
                    .Notas7 = ""
                    .Notas8 = ""
                    .Notas9 = ""
                End With

                Dim oTransRef As cTransERP = SpoolerQueries.getTransNumeroF(oInvoiceret.Memo?.Trim)
                oEncaDestino.oReferencia = New cReferencia With {.NumeroD = oTransRef.NumeroD, .Fecha = oTransRef.FechaE}
            End If
        End If
        Return oEncaDestino
    End Function

#End Region

End Class
