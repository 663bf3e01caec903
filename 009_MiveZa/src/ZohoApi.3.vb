' Holds one contact record as plain auto-implemented properties, nested inside ZohoApi, with no
' logic of its own. Scalar fields are strings, Booleans, Integers, Singles and DateTimes. Nested
' objects use their own classes, and many lists use List(Of Object). The snake_case names let
' Newtonsoft.Json bind matching JSON keys directly when it fills or writes an instance.
Imports System.Data.SqlClient
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Threading.Thread

Partial Public Class ZohoApi

    Partial Public Class cContactM

        Property website As String
        ''' <summary>
        ''' Booleans default to False, so a key missing from the input cannot be told apart from an
        ''' explicit false once the object is populated.
        ''' </summary>
        Property is_bcy_only_contact As Boolean
        Property is_credit_limit_migration_completed As Boolean
        Property language_code As String
        Property language_code_formatted As String
        Property contact_salutation As String
        Property email As String
        Property phone As String
        Property mobile As String
        Property invited_by As String
        Property portal_status As String
        Property is_client_review_asked As Boolean
        Property has_transaction As Boolean
        Property contact_type As String
        Property customer_sub_type As String
        Property owner_id As String
        Property owner_name As String
        Property source As String
        ''' <summary>
        ''' Filled by Newtonsoft.Json, untyped list items arrive as JToken objects such as JObject,
        ''' so callers must read them through that API rather than cast to a domain type.
        ''' </summary>
        Property documents As List(Of Object)
        Property twitter As String
        Property facebook As String
        Property is_crm_customer As Boolean
        Property is_linked_with_zohocrm As Boolean
        Property primary_contact_id As String
        Property zcrm_account_id As String
        Property zcrm_contact_id As String
        Property crm_owner_id As String
        ''' <summary>
        ''' Integer, Boolean and Single are non-nullable, so a JSON null for this kind of key makes
        ''' Newtonsoft.Json throw by default instead of leaving zero.
        ''' </summary>
        Property payment_terms As Integer
        Property payment_terms_label As String
        Property payment_terms_id As String
        ''' <summary>
        ''' Single keeps about seven significant digits, so large amounts round: 16777217 is stored
        ''' as 16777216.
        ''' </summary>
        Property credit_limit_exceeded_amount As Single
        Property currency_id As String
        Property currency_code As String
        Property currency_symbol As String
        Property price_precision As Integer
        ''' <summary>
        ''' This rate and opening_balance_amount_bcy are strings while neighbouring amounts are
        ''' Singles, so numeric tokens are kept as text here and must be parsed before arithmetic.
        ''' </summary>
        Property exchange_rate As String
        Property can_show_customer_ob As Boolean
        Property can_show_vendor_ob As Boolean
        Property opening_balance_amount As Single
        Property opening_balance_amount_bcy As String
        Property outstanding_ob_receivable_amount As Single
        Property outstanding_ob_payable_amount As Single
        Property outstanding_receivable_amount As Single
        Property outstanding_receivable_amount_bcy As Single
        Property outstanding_payable_amount As Single
        Property outstanding_payable_amount_bcy As Single
        Property unused_credits_receivable_amount As Single
        Property unused_credits_receivable_amount_bcy As Single
        Property unused_credits_payable_amount As Single
        Property unused_credits_payable_amount_bcy As Single
        Property unused_retainer_payments As Single
        Property status As String
        Property payment_reminder_enabled As Boolean
        Property is_sms_enabled As Boolean
        Property is_consent_agreed As Boolean
        Property consent_date As String
        Property is_client_review_settings_enabled As Boolean
        Property custom_fields As List(Of Object)
        ''' <summary>
        ''' Reference-typed properties start as Nothing and stay so when the key is absent, so
        ''' callers must check them before reading members.
        ''' </summary>
        Property custom_field_hash As cCustom_Field_Hash
        Property tax_id As String
        Property tax_name As String
        Property tax_percentage As String
        Property tax_reg_label As String
        Property tax_treatment As String
        Property tax_reg_no As String
        Property contact_category As String
        Property sales_channel As String
        Property ach_supported As Boolean
        Property portal_receipt_count As Integer
        Property opening_balances As List(Of Object)
        Property allow_parent_for_payment_and_view As Boolean
        Property entity_address_id As String
        Property billing_address As cBilling_Address
        Property shipping_address As cShipping_Address
        Property contact_persons As List(Of cContact_Persons)
        Property addresses As List(Of Object)
        Property pricebook_id As String
        Property pricebook_name As String
        Property default_templates As cDefault_Templates
        Property associated_with_square As Boolean
        Property cards As List(Of Object)
        Property checks As List(Of Object)
        Property bank_accounts As List(Of Object)
        Property vpa_list As List(Of Object)
        Property notes As String
        ''' <summary>
        ''' A DateTime carries no offset, so any offset in the source text is not kept as a separate
        ''' value, while created_date keeps its raw text.
        ''' </summary>
        Property created_time As DateTime
        Property created_date As String
        Property created_by_name As String
        Property last_modified_time As DateTime
        Property tags As List(Of Object)
        Property zohopeople_client_id As String
        Property siret_number As String
        Property company_id As String
        ''' <summary>
        ''' Unlike most lists here, this one and contact_persons have typed elements, so their
        ''' entries come back as those classes.
        ''' </summary>
        Property customer_currency_summaries As List(Of cCustomer_Currency_Summaries)
        Property approvers_list As List(Of Object)
        Property submitted_date As String
        Property submitted_by As String
        Property submitted_by_name As String
        Property submitted_by_email As String
        Property submitted_by_photo_url As String
        Property submitter_id As String
        ''' <summary>
        ''' The approval and submission fields are plain strings with no parsing, so empty or
        ''' missing values stay as given or Nothing.
        ''' </summary>
        Property approver_id As String

    End Class

End Class
