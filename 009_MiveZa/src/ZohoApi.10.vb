' Nested plain data holders for line items, package dimensions, per-line taxes, tax totals and
' contact persons. None of them carries logic: each property only stores and returns the value it
' is given, with no validation or conversion. cLine_Items links to cPackage_Details through
' package_details, which is Nothing until assigned. Dimensions and weights are kept as text, while
' rates and tax amounts are Decimal.
Partial Public Class ZohoApi

    Partial Public Class cLine_Items

        ''' <summary>
        ''' These explicit properties in this part write to and read from private backing fields
        ''' without checking or transforming the value.
        ''' </summary>
        Public Property item_type As String
            Get
                Return _itemType
            End Get
            Set(value As String)
                _itemType = value
            End Set
        End Property

        Public Property expense_receipt_name As String
            Get
                Return _expenseReceiptName
            End Get
            Set(value As String)
                _expenseReceiptName = value
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps fractional prices exact, so a rate such as 19.99 is stored without binary
        ''' floating-point rounding.
        ''' </summary>
        Public Property sales_rate As Decimal
            Get
                Return _salesRate
            End Get
            Set(value As Decimal)
                _salesRate = value
            End Set
        End Property

        Public Property purchase_rate As Decimal
            Get
                Return _purchaseRate
            End Get
            Set(value As Decimal)
                _purchaseRate = value
            End Set
        End Property

        Public Property salesorder_item_id As String
            Get
                Return _salesorderItemId
            End Get
            Set(value As String)
                _salesorderItemId = value
            End Set
        End Property

        ''' <summary>
        ''' Integer cannot hold fractions, so a cost of 10.50 or a markup of 12.5 percent cannot be
        ''' stored as given.
        ''' </summary>
        Public Property cost_amount As Integer
            Get
                Return _costAmount
            End Get
            Set(value As Integer)
                _costAmount = value
            End Set
        End Property

        Public Property markup_percent As Integer
            Get
                Return _markupPercent
            End Get
            Set(value As Integer)
                _markupPercent = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing until a cPackage_Details is assigned, so callers must check it before reading
        ''' its fields.
        ''' </summary>
        Public Property package_details As cPackage_Details
            Get
                Return _packageDetails
            End Get
            Set(value As cPackage_Details)
                _packageDetails = value
            End Set
        End Property

    End Class

    Public Class cPackage_Details

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Measurements are text, so they keep whatever form they were given; their units sit apart
        ''' in weight_unit and dimension_unit.
        ''' </summary>
        Public Property length As String

        Public Property width As String

        Public Property height As String

        Public Property weight As String

        Public Property weight_unit As String

        Public Property dimension_unit As String

    End Class
    Public Class cLine_Item_Taxes

        Public Sub New()

        End Sub

        Public Property tax_id As String

        Public Property tax_name As String

        Public Property tax_amount As Decimal

    End Class
    Public Class cTaxZoho

        Public Sub New()

        End Sub

        Public Property tax_amount As Decimal

        Public Property tax_name As String

        ''' <summary>
        ''' This text copy of the amount is not kept in step with tax_amount by anything here.
        ''' </summary>
        Public Property tax_amount_formatted As String

    End Class
    Public Class cContact_Persons_Details

        Public Sub New()

        End Sub

        Public Property contact_person_id As String

        Public Property first_name As String

        Public Property last_name As String

        Public Property email As String

        Public Property phone As String

        Public Property mobile As String

        ''' <summary>
        ''' Defaults to False, and nothing here stops several contacts in one list from being marked
        ''' primary.
        ''' </summary>
        Public Property is_primary_contact As Boolean

        Public Property photo_url As String

    End Class

End Class
