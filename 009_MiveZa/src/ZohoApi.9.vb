Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Mail
Imports Newtonsoft.Json

Partial Public Class ZohoApi
#Region "Clases"
    Partial Public Class cShipping_Address
        ''' <summary>
        ''' Shipping address fields read from the invoice JSON. Each backing field starts as
        ''' Nothing, so a key missing from the response leaves its property Nothing rather than an
        ''' empty string.
        ''' </summary>
        Private _faxValue As String
        ''' <summary>
        ''' _phoneValue and _attentionValue are plain strings with no trimming or checks, so
        ''' whatever text the response carries, including an empty string, is stored and returned
        ''' exactly as sent.
        ''' </summary>
        Private _phoneValue As String
        Private _attentionValue As String

        ''' <summary>
        ''' Json.NET matches JSON keys to property names without regard to case when deserializing,
        ''' so Fax binds to a "fax" key as well.
        ''' </summary>
        Public Property Fax As String
            Get
                Return _faxValue
            End Get
            Set(value As String)
                ' The setter stores the value without validation, so assigning Nothing returns the
                ' property to the same state as a key that never appeared in the JSON.
                _faxValue = value
            End Set
        End Property


        ''' <summary>
        ''' The lower-case name still binds to a "phone" or "Phone" key because the match ignores
        ''' case; renaming the property to something that differs by more than case would stop it
        ''' from being filled.
        ''' </summary>
        Public Property phone As String
            Get
                Return _phoneValue
            End Get
            Set(value As String)
                _phoneValue = value
            End Set
        End Property


        ''' <summary>
        ''' The getter returns the field directly, so reading attention before deserialization, or
        ''' after a response without that key, gives Nothing, and callers joining it into text must
        ''' guard against that.
        ''' </summary>
        Public Property attention As String
            Get
                Return _attentionValue
            End Get
            Set(value As String)
                _attentionValue = value
            End Set
        End Property


    End Class


    ''' <summary>
    ''' Auto-implemented string properties. Any key absent from the response leaves its property
    ''' Nothing, so code building printed text from this address must handle Nothing for each part.
    ''' </summary>
    Public Class cCustomer_Default_Billing_Address
        ''' <summary>
        ''' Zip and City still match lower-case keys such as "zip", because case is ignored, but
        ''' underscores are not, so state_code must keep its underscore to bind to a "state_code"
        ''' key.
        ''' </summary>
        Public Property Zip As String
        Public Property country As String
        Public Property address As String
        Public Property City As String
        Public Property phone As String
        Public Property street2 As String
        Public Property state As String
        Public Property Fax As String
        ''' <summary>
        ''' state_code is a separate string from state, so the two can disagree, or one can be
        ''' Nothing while the other is set; nothing in this class keeps them consistent.
        ''' </summary>
        Public Property state_code As String
    End Class
    ''' <summary>
    ''' is_qr_enabled is a Boolean and defaults to False, so a response without that key cannot be
    ''' told apart from one that sends false.
    ''' </summary>
    Public Class cQr_Code
        ''' <summary>
        ''' qr_source, qr_value and qr_description are independent of is_qr_enabled, and setting
        ''' that flag to False does not clear them, so code deciding whether to print a code should
        ''' test the flag rather than whether qr_value is filled.
        ''' </summary>
        Public Property qr_source As String
        Public Property is_qr_enabled As Boolean
        Public Property qr_value As String
        Public Property qr_description As String
    End Class
    Partial Public Class cLine_Items
        ''' <summary>
        ''' One invoice line item. Numeric fields are value types that default to 0, so a missing
        ''' quantity, rate or total cannot be told apart from a real zero. List fields start as
        ''' Nothing, not as empty lists.
        ''' </summary>
        Private _lineItemIdValue As String
        ''' <summary>
        ''' Identifiers such as item_id and line_item_id are held as strings rather than numbers, so
        ''' they are compared as text and keep every character the response sends.
        ''' </summary>
        Private _itemIdValue As String
        Private _skuValue As String
        ''' <summary>
        ''' item_order is an Integer, so a missing key yields 0, the same as an explicit first
        ''' position; sorting line items by it cannot separate unordered items from items placed at
        ''' 0.
        ''' </summary>
        Private _itemOrderValue As Integer
        Private _nameValue As String
        Private _internalNameValue As String
        Private _descriptionValue As String
        Private _discountAccountIdValue As String
        Private _discountAccountNameValue As String
        Private _unitValue As String
        ''' <summary>
        ''' Quantities and amounts use Decimal, which stores base-10 values exactly. For example,
        ''' 0.1 + 0.2 gives 0.3 in Decimal but 0.30000000000000004 in Double, so sums of line
        ''' amounts do not drift through binary rounding.
        ''' </summary>
        Private _quantityValue As Decimal
        Private _isDropshippedItemValue As Boolean
        Private _discountAmountValue As Decimal
        ''' <summary>
        ''' discount and discount_amount are separate fields with nothing linking them; setting one
        ''' leaves the other unchanged, so code that reads both must decide which one it relies on.
        ''' </summary>
        Private _discountValue As Decimal
        ''' <summary>
        ''' Json.NET fills a List(Of Object) with JToken values such as JObject and JValue, not
        ''' typed classes. Readers must cast to those types or convert them with ToObject.
        ''' </summary>
        Private _discountsValue As System.Collections.Generic.List(Of Object)
        ''' <summary>
        ''' bcy_rate and Rate are two independent Decimal values; neither property derives one from
        ''' the other, and each reads 0 when its key is missing.
        ''' </summary>
        Private _bcyRateValue As Decimal
        Private _rateValue As Decimal
        Private _accountIdValue As String
        Private _accountNameValue As String
        Private _headerIdValue As String
        Private _headerNameValue As String
        Private _pricebookIdValue As String
        Private _taxIdValue As String
        ''' <summary>
        ''' tax_name, tax_type and tax_percentage describe a single tax as plain values, while
        ''' line_item_taxes holds a list; the two are filled separately and nothing here checks that
        ''' they agree.
        ''' </summary>
        Private _taxNameValue As String
        Private _taxTypeValue As String
        ''' <summary>
        ''' Declared Decimal, so fractional percentages such as 0.5 are kept.
        ''' </summary>
        Private _taxPercentageValue As Decimal
        Private _itemTotalValue As Decimal
        Private _itemCustomFieldsValue As System.Collections.Generic.List(Of Object)
        Private _pricingSchemeValue As String
        Private _tagsValue As System.Collections.Generic.List(Of Object)
        Private _documentsValue As System.Collections.Generic.List(Of Object)
        Private _imageDocumentIdValue As String
        ''' <summary>
        ''' Unlike the other lists, this one is typed, so each tax entry is deserialized into a
        ''' cLine_Item_Taxes object instead of a JToken.
        ''' </summary>
        Private _lineItemTaxesValue As List(Of cLine_Item_Taxes)
        Private _lineItemTdsValue As System.Collections.Generic.List(Of Object)
        Private _billIdValue As String
        Private _billItemIdValue As String
        Private _isComboProductValue As Boolean
        Private _projectIdValue As String
        Private _timeEntryIdsValue As System.Collections.Generic.List(Of Object)
        Private _expenseIdValue As String
        Private _itemType As String
        Private _expenseReceiptName As String
        Private _salesRate As Decimal
        Private _purchaseRate As Decimal
        Private _salesorderItemId As String
        ''' <summary>
        ''' _costAmount and _markupPercent are Integer, unlike the Decimal amounts above, so they
        ''' cannot hold a fractional value such as 12.5, and they read 0 until something assigns
        ''' them.
        ''' </summary>
        Private _costAmount As Integer
        Private _markupPercent As Integer
        ''' <summary>
        ''' Json.NET by default sets only public members, so these private fields receive data only
        ''' through a public property or an attribute that exposes them; _packageDetails stays
        ''' Nothing until something assigns it.
        ''' </summary>
        Private _packageDetails As cPackage_Details

        Public Property line_item_id As String
            Get
                Return _lineItemIdValue
            End Get
            Set(value As String)
                _lineItemIdValue = value
            End Set
        End Property
        Public Property item_id As String
            Get
                Return _itemIdValue
            End Get
            Set(value As String)
                _itemIdValue = value
            End Set
        End Property
        ''' <summary>
        ''' Sku, Name, Unit, Rate and Tags are capitalised but still bind to keys such as "sku" or
        ''' "rate", because Json.NET falls back to a case-insensitive match when no exact name is
        ''' found.
        ''' </summary>
        Public Property Sku As String
            Get
                Return _skuValue
            End Get
            Set(value As String)
                _skuValue = value
            End Set
        End Property
        Public Property item_order As Integer
            Get
                Return _itemOrderValue
            End Get
            Set(value As Integer)
                _itemOrderValue = value
            End Set
        End Property
        Public Property Name As String
            Get
                Return _nameValue
            End Get
            Set(value As String)
                _nameValue = value
            End Set
        End Property
        Public Property internal_name As String
            Get
                Return _internalNameValue
            End Get
            Set(value As String)
                _internalNameValue = value
            End Set
        End Property
        Public Property description As String
            Get
                Return _descriptionValue
            End Get
            Set(value As String)
                _descriptionValue = value
            End Set
        End Property
        Public Property discount_account_id As String
            Get
                Return _discountAccountIdValue
            End Get
            Set(value As String)
                _discountAccountIdValue = value
            End Set
        End Property
        Public Property discount_account_name As String
            Get
                Return _discountAccountNameValue
            End Get
            Set(value As String)
                _discountAccountNameValue = value
            End Set
        End Property
        Public Property Unit As String
            Get
                Return _unitValue
            End Get
            Set(value As String)
                _unitValue = value
            End Set
        End Property
        ''' <summary>
        ''' Kept as Decimal so fractional units such as 1.5 are stored as sent.
        ''' </summary>
        Public Property quantity As Decimal
            Get
                Return _quantityValue
            End Get
            Set(value As Decimal)
                ' The setter accepts any Decimal, including zero or negative quantities, and does
                ' not compare the value with Rate or item_total.
                _quantityValue = value
            End Set
        End Property
        Public Property is_dropshipped_item As Boolean
            Get
                Return _isDropshippedItemValue
            End Get
            Set(value As Boolean)
                _isDropshippedItemValue = value
            End Set
        End Property
        Public Property discount_amount As Decimal
            Get
                Return _discountAmountValue
            End Get
            Set(value As Decimal)
                _discountAmountValue = value
            End Set
        End Property
        Public Property discount As Decimal
            Get
                Return _discountValue
            End Get
            Set(value As Decimal)
                _discountValue = value
            End Set
        End Property
        Public Property discounts As System.Collections.Generic.List(Of Object)
            Get
                Return _discountsValue
            End Get
            Set(value As System.Collections.Generic.List(Of Object))
                ' Assigns the caller's list reference rather than a copy, so adding to or clearing
                ' that list afterwards changes what discounts returns; assigning Nothing leaves
                ' the line with no list at all.
                _discountsValue = value
            End Set
        End Property
        Public Property bcy_rate As Decimal
            Get
                Return _bcyRateValue
            End Get
            Set(value As Decimal)
                _bcyRateValue = value
            End Set
        End Property
        Public Property Rate As Decimal
            Get
                Return _rateValue
            End Get
            Set(value As Decimal)
                _rateValue = value
            End Set
        End Property
        Public Property account_id As String
            Get
                Return _accountIdValue
            End Get
            Set(value As String)
                _accountIdValue = value
            End Set
        End Property
        Public Property account_name As String
            Get
                Return _accountNameValue
            End Get
            Set(value As String)
                _accountNameValue = value
            End Set
        End Property
        Public Property header_id As String
            Get
                Return _headerIdValue
            End Get
            Set(value As String)
                _headerIdValue = value
            End Set
        End Property
        Public Property header_name As String
            Get
                Return _headerNameValue
            End Get
            Set(value As String)
                _headerNameValue = value
            End Set
        End Property
        Public Property pricebook_id As String
            Get
                Return _pricebookIdValue
            End Get
            Set(value As String)
                _pricebookIdValue = value
            End Set
        End Property
        ''' <summary>
        ''' Json.NET ignores case when matching names but not underscores, so TaxId binds to a
        ''' "TaxId" or "taxid" key and not to "tax_id", unlike the underscored tax_name and tax_type
        ''' beside it.
        ''' </summary>
        Public Property TaxId As String
            Get
                Return _taxIdValue
            End Get
            Set(value As String)
                _taxIdValue = value
            End Set
        End Property
        Public Property tax_name As String
            Get
                Return _taxNameValue
            End Get
            Set(value As String)
                _taxNameValue = value
            End Set
        End Property
        Public Property tax_type As String
            Get
                Return _taxTypeValue
            End Get
            Set(value As String)
                _taxTypeValue = value
            End Set
        End Property
        Public Property tax_percentage As Decimal
            Get
                Return _taxPercentageValue
            End Get
            Set(value As Decimal)
                _taxPercentageValue = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as received and never recomputed from quantity or Rate. Changing either of those
        ''' leaves item_total unchanged.
        ''' </summary>
        Public Property item_total As Decimal
            Get
                ' For example, if a line arrives with quantity 2, Rate 10.5 and item_total 21, and
                ' quantity is then set to 3, this getter still returns 21 and not 31.5.
                Return _itemTotalValue
            End Get
            Set(value As Decimal)
                _itemTotalValue = value
            End Set
        End Property
        Public Property item_custom_fields As System.Collections.Generic.List(Of Object)
            Get
                Return _itemCustomFieldsValue
            End Get
            Set(value As System.Collections.Generic.List(Of Object))
                _itemCustomFieldsValue = value
            End Set
        End Property
        Public Property pricing_scheme As String
            Get
                Return _pricingSchemeValue
            End Get
            Set(value As String)
                _pricingSchemeValue = value
            End Set
        End Property
        Public Property Tags As System.Collections.Generic.List(Of Object)
            Get
                Return _tagsValue
            End Get
            Set(value As System.Collections.Generic.List(Of Object))
                _tagsValue = value
            End Set
        End Property
        Public Property documents As System.Collections.Generic.List(Of Object)
            Get
                Return _documentsValue
            End Get
            Set(value As System.Collections.Generic.List(Of Object))
                _documentsValue = value
            End Set
        End Property
        Public Property image_document_id As String
            Get
                Return _imageDocumentIdValue
            End Get
            Set(value As String)
                _imageDocumentIdValue = value
            End Set
        End Property
        Public Property line_item_taxes As List(Of cLine_Item_Taxes)
            Get
                ' Returns the stored list directly, which is Nothing when the response had no
                ' line_item_taxes key, so loops over the tax entries must check for Nothing before
                ' iterating.
                Return _lineItemTaxesValue
            End Get
            Set(value As List(Of cLine_Item_Taxes))
                ' The list reference is kept as given, so any code holding the same list sees and
                ' causes the same changes to these tax entries.
                _lineItemTaxesValue = value
            End Set
        End Property
        Public Property line_item_tds As System.Collections.Generic.List(Of Object)
            Get
                Return _lineItemTdsValue
            End Get
            Set(value As System.Collections.Generic.List(Of Object))
                _lineItemTdsValue = value
            End Set
        End Property
        Public Property bill_id As String
            Get
                Return _billIdValue
            End Get
            Set(value As String)
                _billIdValue = value
            End Set
        End Property
        Public Property bill_item_id As String
            Get
                Return _billItemIdValue
            End Get
            Set(value As String)
                _billItemIdValue = value
            End Set
        End Property
        Public Property is_combo_product As Boolean
            Get
                Return _isComboProductValue
            End Get
            Set(value As Boolean)
                _isComboProductValue = value
            End Set
        End Property
        Public Property project_id As String
            Get
                Return _projectIdValue
            End Get
            Set(value As String)
                _projectIdValue = value
            End Set
        End Property
        ''' <summary>
        ''' Each entry in time_entry_ids arrives as a JSON token rather than a String, so comparing
        ''' an entry with an id string needs a conversion first.
        ''' </summary>
        Public Property time_entry_ids As System.Collections.Generic.List(Of Object)
            Get
                Return _timeEntryIdsValue
            End Get
            Set(value As System.Collections.Generic.List(Of Object))
                _timeEntryIdsValue = value
            End Set
        End Property
        Public Property expense_id As String
            Get
                Return _expenseIdValue
            End Get
            Set(value As String)
                ' Like the other id properties, expense_id holds Nothing when its key is absent,
                ' so a test for an empty string alone will not detect a line with no expense.
                _expenseIdValue = value
            End Set
        End Property


    End Class


#End Region

End Class
