' Declares data-only types nested in the partial class: an item record with pricing, stock and
' account fields, quantity-based price brackets, organization entries, a root envelope and an
' access token. Only the token has logic, an expiry derived from when the object was created.
' cRoot ties the others together by holding single instances or lists of cItem, cOrganizations and
' the other payload types, alongside a code and message.
Partial Public Class ZohoApi

    Partial Public Class cItem
        Public Property purchase_tax_type As String
        Public Property associated_template_id As String
        Public Property documents As List(Of Object)
        Public Property purchase_description As String
        Public Property pricebook_rate As Decimal
        Public Property pricing_scheme As String
        Public Property price_brackets As List(Of Object)
        ''' <summary>
        ''' Unlike price_brackets, which holds untyped objects, this list is typed, so each entry
        ''' exposes its quantity range and rate directly.
        ''' </summary>
        Public Property default_price_brackets As List(Of cDefault_Price_Brackets)
        Public Property sales_rate As Decimal
        Public Property purchase_rate As Decimal
        ''' <summary>
        ''' Kept as String while the rates are Decimal, so any arithmetic with it needs a conversion
        ''' first.
        ''' </summary>
        Public Property sales_margin As String
        Public Property purchase_account_id As String
        Public Property purchase_account_name As String
        Public Property inventory_account_id As String
        Public Property inventory_account_name As String
        Public Property created_time As Date
        ''' <summary>
        ''' A String, unlike created_time and last_modified_time, which are Date.
        ''' </summary>
        Public Property offline_created_date_with_time As String
        Public Property last_modified_time As Date
        Public Property tags As List(Of Object)
        Public Property item_type As String
        Public Property product_type As String
        Public Property is_returnable As Boolean
        Public Property reorder_level As String
        Public Property minimum_order_quantity As String
        Public Property maximum_order_quantity As String
        Public Property initial_stock As Decimal
        Public Property initial_stock_rate As Decimal
        Public Property vendor_id As String
        Public Property vendor_name As String
        ''' <summary>
        ''' Stock figures are Decimal, so fractional quantities are kept; each actual_ counterpart
        ''' is a separate value that nothing here relates to the other.
        ''' </summary>
        Public Property stock_on_hand As Decimal
        Public Property asset_value As String
        Public Property available_stock As Decimal
        Public Property actual_available_stock As Decimal
        Public Property committed_stock As Decimal
        Public Property actual_committed_stock As Decimal
        Public Property available_for_sale_stock As Decimal
        Public Property actual_available_for_sale_stock As Decimal
        Public Property custom_fields As List(Of Object)
        Public Property is_fulfillable As Boolean
        Public Property upc As String
        Public Property ean As String
        Public Property isbn As String
        Public Property part_number As String
        Public Property is_combo_product As Boolean
        Public Property image_sync_in_progress As Boolean
        Public Property sales_channels As List(Of Object)
        Public Property preferred_vendors As List(Of Object)
        Public Property package_details As cPackage_Details
    End Class

    ''' <summary>
    ''' Nothing here enforces that start_quantity is at most end_quantity.
    ''' </summary>
    Public Class cDefault_Price_Brackets
        Public Property start_quantity As Decimal
        Public Property end_quantity As Decimal
        Public Property pricebook_rate As Decimal
    End Class
    Public Class cOrganizations
        Public Property isOrgNotSupported As Boolean
        Public Property organization_id As String
        Public Property name As String
        Public Property contact_name As String
        Public Property email As String
    End Class


    ''' <summary>
    ''' Reference-type properties have no initializer, so any payload not filled in, lists included,
    ''' is Nothing rather than empty.
    ''' </summary>
    Public Class cRoot
        Public Property code As Integer
        Public Property message As String
        ''' <summary>
        ''' With no access modifier these properties are Public, the default for properties in a
        ''' class.
        ''' </summary>
        Property organizations As List(Of cOrganizations)
        Property invoices As List(Of cTransZoho)
        Property invoice As cTransZoho
        Property contact As cContactM
        Property item As cItem
        Property lItems As List(Of cItem)
    End Class
    Public Class cToken
        Property access_token As String
        Property scope As String
        Property api_domain As String
        Property token_type As String
        ''' <summary>
        ''' Read as seconds, since Vence passes it to AddSeconds.
        ''' </summary>
        Property expires_in As Integer
        ''' <summary>
        ''' Set once when the instance is constructed, not when its properties are filled. ReadOnly
        ''' stops later changes, and Date.Now gives local time, so Vence is local too.
        ''' </summary>
        Private ReadOnly fRecibido As Date = Date.Now
        ''' <summary>
        ''' Computed from the time this object was created, when the token arrived, so the expiry
        ''' stays fixed. With expires_in = 3600 and the token received at 10:00, every read gives 11:00.
        ''' With expires_in = 0 it equals the time the token arrived.
        ''' </summary>
        ReadOnly Property Vence As Date
            Get
                Return fRecibido.AddSeconds(expires_in)
            End Get
        End Property
    End Class


End Class
