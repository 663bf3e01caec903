' Converts transactions held as cTransZoho objects into CydeTra.cTransERP records, one output per
' input and in the same order, so they can be passed on as a single list. Each record takes its
' document kind from whether the source has an invoice id. It also copies the source's
' identifiers, date, customer and total, and fills every other field with a fixed default. The
' partial ZohoApi class also nests a contact model, cContactM, with a few public name properties
' beside a large set of private typed fields.
Imports System.ServiceModel
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports ICSharpCode.SharpZipLib
Imports CydeTra.SELBERIX
Imports CydeTra.SELBERIXOdoo

Partial Public Class ZohoApi


#Region "Transformar Objetos"
    ''' <summary>
    ''' Builds and returns a new list without changing the input objects. An empty input gives an
    ''' empty list, while a Nothing list makes the For Each throw a NullReferenceException.
    ''' </summary>
    Public Shared Function ZohoToLTrans(lTranA As List(Of cTransZoho)) As List(Of CydeTra.cTransERP)
        Dim lTran As List(Of CydeTra.cTransERP) = New List(Of CydeTra.cTransERP)
        For Each oTrasZoho As cTransZoho In lTranA
            Dim oTrans As CydeTra.cTransERP
            oTrans = New CydeTra.cTransERP
            ' The kind depends only on invoice_id being present. A transaction with any invoice
            ' id, even an empty string, becomes "FAC", and one whose invoice_id is Nothing becomes
            ' "PAG".
            Dim sTipo As String = If(oTrasZoho.invoice_id IsNot Nothing, "FAC", "PAG")

            With oTrans
                .ONumero = oTrasZoho.trans_id
                ' Every record is filed under the same branch code, whatever the source
                ' transaction.
                .CodSucu = "Principal"
                .TipoFac = sTipo
                .NumeroD = oTrasZoho.trans_number
                ' CDate parses the text by the current culture's rules, so the same string can
                ' give different dates under different regional settings. Unparsable text throws
                ' InvalidCastException, which stops the whole batch.
                .FechaE = CDate(oTrasZoho.date)
                .ID3 = ""
                .Descrip = oTrasZoho.customer_name
                .Direc1 = ""
                .Telef = ""
                .NroCtrol = ""
                .NumeroR = ""
                ' The source total goes only into Monto, MtoTotal and Credito, and with Contado
                ' and CancelE at zero the full amount is recorded as credit. Item, tax, discount
                ' and freight fields stay zero, so no breakdown is carried over. For example, a
                ' total of 150 gives Monto 150, MtoTotal 150, Credito 150 and Contado 0.
                .Monto = oTrasZoho.total
                .MontoItems = 0
                .MontoItemsOri = 0
                .Descuentos = 0
                .TGravable = 0
                .TExento = 0
                .MontoImp = 0
                .RetenIVA = 0
                .Fletes = 0
                .MtoTotal = oTrasZoho.total
                ' The customer key comes from customer_id, while Descrip above holds
                ' customer_name, so the record carries both the key and the display name.
                .CodClie = oTrasZoho.customer_id
                .CodUsua = ""
                .CodVend = ""
                .CancelE = 0
                .Contado = 0
                .Credito = oTrasZoho.total
            End With
            lTran.Add(oTrans)
        Next
        Return lTran
    End Function
#End Region


#Region "Sin usar"
    Partial Public Class cContactM
        ''' <summary>
        ''' Private typed fields covering billing, tax, balances, addresses, portal and custom-field
        ''' data. Declared without initializers, reference-typed ones such as the lists start as
        ''' Nothing, numeric ones as zero and Booleans as False.
        ''' </summary>
        Private _email2 As String
        Private _isPrimaryContact As Boolean
        Private _isPortalEnabled As Boolean
        Private _phone2 As String
        Private _mobile2 As String
        Private _fax2 As String
        Private _website2 As String
        Private _language As String
        Private _notes2 As String
        Private _currencyId As String
        Private _paymentTerms As String
        Private _isTaxable As Boolean
        Private _isTaxExempt As Boolean
        Private _taxId As String
        Private _taxName As String
        Private _taxType As String
        Private _taxPercentage As String
        Private _taxRegNumber As String
        Private _taxes2 As List(Of Object)
        Private _status2 As String
        Private _source2 As String
        Private _isDeleted As Boolean
        Private _isCreditLimitEnabled As Boolean
        Private _ownerName As String
        Private _createdTime As String
        Private _updatedTime As String
        Private _ownerId As String
        Private _paymentDueDays As Integer
        Private _shippingMethod As String
        Private _vatNumber As String
        Private _creditLimit As Single
        Private _outstandingReceivable As String
        Private _unusedCredits As String
        Private _billingCycle As String
        Private _ageInDays As Integer
        Private _reference As String
        Private _isAutoPayEnabled As Boolean
        Private _isVerified As Boolean
        Private _discount2 As Single
        Private _priceList As String
        Private _openingBalance As Single
        Private _unbilledCharges As Single
        Private _paidAmount As Single
        Private _refundedAmount As Single
        Private _creditsUsed As Single
        Private _balance2 As Single
        Private _totalInvoiced As Single
        Private _totalPaid As Single
        Private _totalOverdue As Single
        Private _totalUnpaidBills As Single
        Private _creditNoteBalance As Single
        Private _additionalInfo As String
        Private _isSmsEnabled As Boolean
        Private _isLocked As Boolean
        Private _isSubscribed As Boolean
        Private _parentId As String
        Private _hasChildren As Boolean
        Private _addresses2 As List(Of Object)
        Private _customFields As cCustom_Field_Hash
        Private _createdBy As String
        Private _lastModifiedBy As String
        Private _deliveryMethod As String
        Private _shipmentPreference As String
        Private _placeOfSupply As String
        Private _gstTreatment As String
        Private _gstNumber As String
        Private _sourceCode As String
        Private _isPortalUser As Boolean
        Private _portalUserCount As Integer
        Private _portalUsers As List(Of Object)
        Private _hasBillingAddress As Boolean
        Private _contactType As String
        Private _billingAddress As cBilling_Address
        Private _shippingAddress As cShipping_Address
        Private _contactPersons As List(Of cContact_Persons)
        Private _tags2 As List(Of Object)
        Private _pricingTier As String
        Private _customerSubType As String
        Private _defaultTemplates As cDefault_Templates
        Private _isTaxExemptCertified As Boolean
        Private _childContacts As List(Of Object)
        Private _invoiceIds As List(Of Object)
        Private _estimateIds As List(Of Object)
        Private _salesOrderIds As List(Of Object)
        Private _paymentGatewayId As String
        Private _lastActivityDate As Date
        Private _timezone As String
        Private _referralCode As String
        Private _lastSyncDate As Date
        Private _bankAccounts As List(Of Object)
        Private _bankName As String
        Private _accountNumber As String
        Private _routingCode As String
        Private _currencySummaries As List(Of cCustomer_Currency_Summaries)
        Private _attachments As List(Of Object)
        Private _documentUrl As String
        Private _portalUrl As String
        Private _pushToken As String
        Private _avatarUrl As String
        Private _signupSource As String
        Private _signature As String
        Private _externalId As String

        ''' <summary>
        ''' Auto-implemented properties named exactly like snake_case JSON keys, which
        ''' Newtonsoft.Json's default binding matches without attributes. When an object is filled
        ''' that way, any key absent from the data leaves its property as Nothing.
        ''' </summary>
        Public Property contact_id As String
        Public Property contact_name As String
        Public Property company_name As String
        Public Property first_name As String

        Public Property last_name As String

        Public Property designation As String

        Public Property department As String
    End Class

#End Region
End Class
