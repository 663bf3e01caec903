' Holds two kinds of records nested inside ZohoApi as plain in-memory values: per-currency
' summaries of a customer's receivables, and an item with its identity, pricing, tax, stock and
' linkage data. Each public property passes straight through to one private field. The getter
' returns the field and the setter overwrites it, with no validation, conversion or side effects,
' so later reads see exactly what a caller or deserializer assigned. The property names are the
' snake_case keys themselves, so a serializer that matches by name, such as Json.NET, can fill
' them without attributes.
Imports RestSharp
Imports Newtonsoft.Json
Imports RestSharp.Authenticators

Partial Public Class ZohoApi


    Partial Public Class cCustomer_Currency_Summaries

        ''' <summary>
        ''' Unset fields keep their .NET defaults: Nothing for the two strings, 0 for the precision
        ''' and both amounts, and False for the flag. A summary that was never filled therefore
        ''' reads as a zero-balance, non-base currency instead of raising an error.
        ''' </summary>
        Private _currencySymbol As String
        ''' <summary>
        ''' This field backs the property price_precision, not a property named after the field, so
        ''' searching by the field's name will not lead to the key. Any Integer is stored unchanged,
        ''' including zero and negative values.
        ''' </summary>
        Private _currencyPrecision As Integer
        Private _isBaseCurrency As Boolean
        Private _currencyNameFormatted As String
        ''' <summary>
        ''' Decimal stores base-ten digits exactly, so sums of these amounts do not drift. For
        ''' example, 0.1D + 0.2D gives exactly 0.3, while the same sum in Double gives
        ''' 0.30000000000000004.
        ''' </summary>
        Private _outstandingReceivableAmount As Decimal
        Private _unusedCreditsReceivableAmount As Decimal


        ''' <summary>
        ''' This stores the value of the currency_symbol key in _currencySymbol. Code reading that
        ''' field gets the symbol.
        ''' </summary>
        Public Property currency_symbol() As String
            Get
                Return _currencySymbol
            End Get
            Set(value As String)
                _currencySymbol = value
            End Set
        End Property


        ''' <summary>
        ''' Nothing here rounds the Decimal amounts below to this precision.
        ''' outstanding_receivable_amount can hold more fractional digits than this value states,
        ''' and any rounding has to happen where the values are used.
        ''' </summary>
        Public Property price_precision() As Integer
            Get
                Return _currencyPrecision
            End Get
            Set(value As Integer)
                _currencyPrecision = value
            End Set
        End Property


        Public Property is_base_currency() As Boolean
            Get
                ' The default is False, so code that tests this flag treats a summary whose flag
                ' was never set as a non-base currency.
                Return _isBaseCurrency
            End Get
            Set(value As Boolean)
                _isBaseCurrency = value
            End Set
        End Property


        Public Property currency_name_formatted() As String
            Get
                Return _currencyNameFormatted
            End Get
            Set(value As String)
                _currencyNameFormatted = value
            End Set
        End Property


        ''' <summary>
        ''' This reads 0 both when the balance is zero and when no value was ever assigned, and this
        ''' property alone cannot tell the two cases apart.
        ''' </summary>
        Public Property outstanding_receivable_amount() As Decimal
            Get
                Return _outstandingReceivableAmount
            End Get
            Set(value As Decimal)
                _outstandingReceivableAmount = value
            End Set
        End Property


        ''' <summary>
        ''' This stores the value of the unused_credits_receivable_amount key in _unusedCreditsReceivableAmount.
        ''' Code reading that field gets this amount.
        ''' </summary>
        Public Property unused_credits_receivable_amount() As Decimal
            Get
                Return _unusedCreditsReceivableAmount
            End Get
            Set(value As Decimal)
                _unusedCreditsReceivableAmount = value
            End Set
        End Property


    End Class


    '// ------------------  Item (Productos) + -------------------
    Partial Public Class cItem
        ''' <summary>
        ''' Field names do not always match the keys their properties expose. name uses _itemName,
        ''' status uses _itemStatus and unit uses _unitLabel, while sku, brand and manufacturer use
        ''' the fields that end in 2. Renaming a property changes the exposed key without touching
        ''' its field.
        ''' </summary>
        Private _itemId As String
        Private _itemName As String
        Private _sku2 As String
        Private _brand2 As String
        Private _manufacturer2 As String
        Private _categoryId As String
        Private _categoryName As String
        Private _imageName As String
        Private _imageType As String
        Private _itemStatus As String
        Private _itemSource As String
        Private _isLinkedWithZohoCrm As Boolean
        Private _zcrmProductId As String
        Private _crmOwnerId As String
        Private _unitLabel As String
        Private _unitId As String
        Private _itemDescription As String
        ''' <summary>
        ''' This is Decimal, like the amounts in the currency summary, so prices keep their
        ''' exact decimal digits.
        ''' </summary>
        Private _itemRate As Decimal
        Private _accountId As String
        Private _accountName As String
        Private _taxId As String
        Private _taxName As String
        Private _taxPercentage As Decimal
        Private _taxType As String
        Private _taxStatus As String
        ''' <summary>
        ''' Object-typed fields accept any value, so a reader must check the runtime type before
        ''' casting. When Json.NET fills an Object, a JSON object or array arrives as a JObject or
        ''' JArray rather than a typed class.
        ''' </summary>
        Private _taxGroupsDetails As Object
        Private _taxCountryCode As String
        Private _taxInformation As Object
        Private _purchaseTaxId As String
        Private _purchaseTaxName As String
        Private _purchaseTaxInformation As Object
        Private _isDefaultTaxApplied As Boolean
        Private _purchaseTaxPercentage As Decimal
        Private _purchaseTaxType As String
        Private _associatedTemplateId As String
        ''' <summary>
        ''' Nothing here creates the lists, so each List field stays Nothing until a list is
        ''' assigned. Calling Count or using For Each on one that was never assigned throws a
        ''' NullReferenceException, so check for Nothing first.
        ''' </summary>
        Private _customFields As List(Of Object)
        Private _hsnOrSacCode As String
        Private _pricebookRate As Decimal
        Private _pricingScheme As String
        Private _itemAttributes As List(Of Object)
        Private _defaultPriceBrackets As List(Of cDefault_Price_Brackets)
        ''' <summary>
        ''' Together with _maximumRate, this field is stored on its own. The rate setter never
        ''' compares a new rate against either bound.
        ''' </summary>
        Private _minimumRate As Decimal
        Private _maximumRate As Decimal
        Private _reorderTerm As String
        ''' <summary>
        ''' _productType2 and _itemType2 are separate from _productType and _itemType declared
        ''' further down. Each pair holds two values that can differ, and setting one member never
        ''' updates the other.
        ''' </summary>
        Private _productType2 As String
        Private _itemType2 As String
        Private _createdBy As String
        Private _inventoryAccountName As String
        ''' <summary>
        ''' DateTime fields default to DateTime.MinValue, so an item without a timestamp reports
        ''' that value. Comparing against DateTime.MinValue is the way to detect a time that was
        ''' never set.
        ''' </summary>
        Private _createdTime As DateTime
        Private _createdByUserId As String
        Private _lastModifiedTime As DateTime
        Private _tagsValue As List(Of Object)
        Private _itemType As String
        Private _productType As String
        Private _isReturnable As Boolean
        Private _imageUrl As String
        Private _documentUrl As String
        ''' <summary>
        ''' This quantity is a String, unlike the Decimal stock fields around it. Numeric
        ''' comparisons need parsing first, and the reader must handle an empty or non-numeric
        ''' value.
        ''' </summary>
        Private _maximumOrderQuantity As String
        Private _initialStock As Decimal
        Private _availableStock As Decimal
        Private _barcode As String
        Private _mpn As String
        Private _reorderLevel As Decimal
        Private _accountType As String
        ''' <summary>
        ''' This field is independent of _availableStock, just as _customFields2 is independent of
        ''' _customFields. Changing one member of a pair leaves the other as it was.
        ''' </summary>
        Private _availableStock2 As Decimal
        Private _actualAvailableStock As Decimal
        Private _committedStock As Decimal
        Private _actualCommittedStock As Decimal
        Private _availableForSaleStock As Decimal
        Private _actualAvailableForSaleStock As Decimal
        Private _customFields2 As List(Of Object)
        Private _isCombo As Boolean
        Private _gtin As String
        Private _eanValue As String
        Private _dimensionUnit As String
        Private _partNumber As String
        Private _isComboProduct As Boolean
        Private _imageSyncInProgress As Boolean
        Private _attachments As List(Of Object)
        Private _customerChannels As List(Of Object)
        ''' <summary>
        ''' This holds a reference to one nested record and is Nothing until assigned, so any member
        ''' access through it needs a null check.
        ''' </summary>
        Private _packageDetails As cPackage_Details


        Public Property item_id() As String
            Get
                Return _itemId
            End Get
            Set(value As String)
                _itemId = value
            End Set
        End Property


        Public Property name() As String
            Get
                Return _itemName
            End Get
            Set(value As String)
                _itemName = value
            End Set
        End Property


        Public Property sku() As String
            Get
                Return _sku2
            End Get
            Set(value As String)
                _sku2 = value
            End Set
        End Property

        Public Property brand() As String
            Get
                Return _brand2
            End Get
            Set(value As String)
                _brand2 = value
            End Set
        End Property


        Public Property manufacturer() As String
            Get
                Return _manufacturer2
            End Get
            Set(value As String)
                _manufacturer2 = value
            End Set
        End Property

        Public Property category_id() As String
            Get
                Return _categoryId
            End Get
            Set(value As String)
                _categoryId = value
            End Set
        End Property

        Public Property category_name() As String
            Get
                Return _categoryName
            End Get
            Set(value As String)
                _categoryName = value
            End Set
        End Property

        Public Property image_name() As String
            Get
                Return _imageName
            End Get
            Set(value As String)
                _imageName = value
            End Set
        End Property

        Public Property image_type() As String
            Get
                Return _imageType
            End Get
            Set(value As String)
                _imageType = value
            End Set
        End Property


        Public Property status() As String
            Get
                Return _itemStatus
            End Get
            Set(value As String)
                _itemStatus = value
            End Set
        End Property


        Public Property source() As String
            Get
                Return _itemSource
            End Get
            Set(value As String)
                _itemSource = value
            End Set
        End Property

        ''' <summary>
        ''' The default is False, so an item with no linkage data reads as unlinked. zcrm_product_id
        ''' and crm_owner_id are separate fields that are neither cleared nor checked when this flag
        ''' changes.
        ''' </summary>
        Public Property is_linked_with_zohocrm() As Boolean
            Get
                Return _isLinkedWithZohoCrm
            End Get
            Set(value As Boolean)
                _isLinkedWithZohoCrm = value
            End Set
        End Property

        Public Property zcrm_product_id() As String
            Get
                Return _zcrmProductId
            End Get
            Set(value As String)
                _zcrmProductId = value
            End Set
        End Property


        Public Property crm_owner_id() As String
            Get
                Return _crmOwnerId
            End Get
            Set(value As String)
                _crmOwnerId = value
            End Set
        End Property

        Public Property unit() As String
            Get
                Return _unitLabel
            End Get
            Set(value As String)
                _unitLabel = value
            End Set
        End Property


        Public Property unit_id() As String
            Get
                Return _unitId
            End Get
            Set(value As String)
                _unitId = value
            End Set
        End Property

        Public Property description() As String
            Get
                Return _itemDescription
            End Get
            Set(value As String)
                _itemDescription = value
            End Set
        End Property


        ''' <summary>
        ''' The value is stored as given. A zero or negative rate is accepted, and the rate is not
        ''' checked against _minimumRate or _maximumRate.
        ''' </summary>
        Public Property rate() As Decimal
            Get
                Return _itemRate
            End Get
            Set(value As Decimal)
                _itemRate = value
            End Set
        End Property

        Public Property account_id() As String
            Get
                Return _accountId
            End Get
            Set(value As String)
                _accountId = value
            End Set
        End Property

        Public Property account_name() As String
            Get
                Return _accountName
            End Get
            Set(value As String)
                _accountName = value
            End Set
        End Property

        ''' <summary>
        ''' The sales tax fields are stored independently of one another. Setting tax_id does not
        ''' refresh tax_name, tax_percentage or tax_type, so a caller that changes one must update
        ''' the others to keep them consistent.
        ''' </summary>
        Public Property tax_id() As String
            Get
                Return _taxId
            End Get
            Set(value As String)
                _taxId = value
            End Set
        End Property

        Public Property tax_name() As String
            Get
                Return _taxName
            End Get
            Set(value As String)
                _taxName = value
            End Set
        End Property


        ''' <summary>
        ''' As a Decimal, this also holds fractional percentages.
        ''' </summary>
        Public Property tax_percentage() As Decimal
            Get
                Return _taxPercentage
            End Get
            Set(value As Decimal)
                _taxPercentage = value
            End Set
        End Property

        Public Property tax_type() As String
            Get
                Return _taxType
            End Get
            Set(value As String)
                _taxType = value
            End Set
        End Property


        Public Property tax_status() As String
            Get
                Return _taxStatus
            End Get
            Set(value As String)
                _taxStatus = value
            End Set
        End Property


        ''' <summary>
        ''' Like the other Object properties, this returns the same reference it was given. Changes
        ''' made through that reference are visible to every holder of the item.
        ''' </summary>
        Public Property tax_groups_details() As Object
            Get
                Return _taxGroupsDetails
            End Get
            Set(value As Object)
                _taxGroupsDetails = value
            End Set
        End Property


        Public Property tax_country_code() As String
            Get
                Return _taxCountryCode
            End Get
            Set(value As String)
                _taxCountryCode = value
            End Set
        End Property


        Public Property tax_information() As Object
            Get
                Return _taxInformation
            End Get
            Set(value As Object)
                _taxInformation = value
            End Set
        End Property


        ''' <summary>
        ''' The purchase tax fields mirror the sales tax fields but have their own storage. Setting
        ''' one group never copies values into the other, so an item can carry different sales and
        ''' purchase taxes.
        ''' </summary>
        Public Property purchase_tax_id() As String
            Get
                Return _purchaseTaxId
            End Get
            Set(value As String)
                _purchaseTaxId = value
            End Set
        End Property

        Public Property purchase_tax_name() As String
            Get
                Return _purchaseTaxName
            End Get
            Set(value As String)
                _purchaseTaxName = value
            End Set
        End Property

        Public Property purchase_tax_information() As Object
            Get
                Return _purchaseTaxInformation
            End Get
            Set(value As Object)
                _purchaseTaxInformation = value
            End Set
        End Property


        ''' <summary>
        ''' An explicit False and a value that was never set look identical here, because Boolean
        ''' defaults to False.
        ''' </summary>
        Public Property is_default_tax_applied() As Boolean
            Get
                Return _isDefaultTaxApplied
            End Get
            Set(value As Boolean)
                _isDefaultTaxApplied = value
            End Set
        End Property


        ''' <summary>
        ''' Like tax_percentage, this is a Decimal, so it also holds fractional percentages.
        ''' </summary>
        Public Property purchase_tax_percentage() As Decimal
            Get
                Return _purchaseTaxPercentage
            End Get
            Set(value As Decimal)
                ' Any Decimal is accepted, including values below zero or above one hundred,
                ' because the setter does no range check.
                _purchaseTaxPercentage = value
            End Set
        End Property


    End Class


End Class
