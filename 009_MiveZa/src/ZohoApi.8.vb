' Declares data-only classes, nested in ZohoApi, that hold a transaction record together with its
' contact, address and option sub-records. They contain only auto-properties, so nothing runs and
' no call order applies. cTransZoho refers to the other nested classes through its properties,
' which forms a tree of values. Reference-typed properties stay Nothing until they are assigned,
' so readers must check each level before they use it.
Partial Public Class ZohoApi


    Partial Public Class cTransZoho

        ''' <summary>
        ''' Identifiers here and below are Strings, not numbers, so leading zeros or long values
        ''' pass through unchanged.
        ''' </summary>
        Public Property ecomm_operator_id As String
        Public Property ecomm_operator_name As String
        Public Property salesorder_id As String
        Public Property salesorder_number As String
        ''' <summary>
        ''' The element type is Object, so any code reading these lists must cast each item, and a
        ''' list stays Nothing when it has not been filled.
        ''' </summary>
        Public Property salesorders As List(Of Object)
        Public Property shipping_bills As List(Of Object)
        Public Property contact_persons_details As List(Of cContact_Persons_Details)
        ''' <summary>
        ''' The balance and credit figures sit in the nested cContact object, not on the transaction
        ''' itself.
        ''' </summary>
        Public Property contact As cContact
        Public Property salesperson_id As String
        Public Property salesperson_name As String
        Public Property is_emailed As Boolean
        Public Property reminders_sent As Integer
        Public Property last_reminder_sent_date As String
        Public Property next_reminder_date_formatted As String
        Public Property is_viewed_by_client As Boolean
        Public Property client_viewed_time As String
        Public Property is_viewed_in_mail As Boolean
        Public Property mail_first_viewed_time As String
        Public Property mail_last_viewed_time As String
        Public Property submitter_id As String
        Public Property approver_id As String
        Public Property submitted_date As String
        Public Property submitted_by As String
        Public Property submitted_by_name As String
        Public Property submitted_by_email As String
        Public Property submitted_by_photo_url As String
        Public Property template_id As String
        Public Property template_name As String
        Public Property template_type As String
        Public Property notes As String
        Public Property terms As String
        Public Property billing_address As cBilling_Address
        Public Property shipping_address As cShipping_Address
        Public Property invoice_url As String
        Public Property subject_content As String
        Public Property can_send_in_mail As Boolean
        ''' <summary>
        ''' created_time and last_modified_time are Date, but created_date is a String, so comparing
        ''' the two needs a conversion. An unset Date holds the Date type's default rather than
        ''' Nothing.
        ''' </summary>
        Public Property created_time As Date
        Public Property last_modified_time As Date
        Public Property created_date As String
        Public Property created_by_id As String
        Public Property created_by_name As String
        Public Property last_modified_by_id As String
        Public Property page_width As String
        Public Property page_height As String
        Public Property orientation As String
        ''' <summary>
        ''' is_backorder is a String, not a Boolean, so callers compare its text instead of testing
        ''' it as a flag.
        ''' </summary>
        Public Property is_backorder As String
        Public Property sales_channel As String
        Public Property color_code As String
        Public Property current_sub_status_id As String
        Public Property current_sub_status As String
        Public Property sub_statuses As List(Of Object)
        Public Property estimate_id As String
        Public Property is_client_review_settings_enabled As Boolean
        ''' <summary>
        ''' Unassigned Decimal amounts read as 0, so a missing value looks the same as a real zero.
        ''' </summary>
        Public Property unused_retainer_payments As Decimal
        Public Property credits_applied As Decimal
        Public Property tax_amount_withheld As Decimal
        Public Property schedule_time As String
        Public Property no_of_copies As Integer
        Public Property show_no_of_copies As Boolean
        ''' <summary>
        ''' This address is separate from billing_address, and the two may differ.
        ''' </summary>
        Public Property customer_default_billing_address As cCustomer_Default_Billing_Address
        Public Property includes_package_tracking_info As Boolean
        Public Property approvers_list As List(Of Object)
        Public Property qr_code As cQr_Code
    End Class

    ''' <summary>
    ''' These three classes have no members, so their instances carry no data.
    ''' </summary>
    Public Class cCustomer_Custom_Field_Hash
    End Class

    Public Class cCustom_Field_Hash
    End Class
    Public Class cLock_Details

    End Class
    Public Class cPayment_Options
        Public Property payment_gateways As List(Of Object)
    End Class

    Public Class cContact
        Public Property customer_balance As Decimal
        Public Property credit_limit As Decimal
        Public Property unused_customer_credits As Decimal
        Public Property is_credit_limit_migration_completed As Boolean
    End Class

    ''' <summary>
    ''' cBilling_Address adds fax, phone and attention to the fields it shares with
    ''' cShipping_Address. The two are distinct types with no shared base, so one cannot be assigned
    ''' to the other.
    ''' </summary>
    Public Class cBilling_Address
        Public Property street As String
        Public Property address As String
        Public Property street2 As String
        Public Property city As String
        Public Property state As String
        Public Property zip As String
        Public Property country As String
        Public Property fax As String
        Public Property phone As String
        Public Property attention As String
    End Class

    Partial Public Class cShipping_Address
        Public Property street As String
        Public Property address As String
        Public Property street2 As String
        Public Property city As String
        Public Property state As String
        Public Property zip As String
        Public Property country As String
    End Class
End Class
