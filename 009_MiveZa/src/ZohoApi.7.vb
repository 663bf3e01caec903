' Holds one transaction record that is either an invoice or a credit note, as the nested class
' cTransZoho within ZohoApi. The record carries both sets of identifier and number fields. Three
' read-only properties pick one set: a non-empty invoice field wins, and otherwise the credit note
' field is used. The remaining members are plain auto-properties with no logic, so their values
' depend entirely on whatever populates them.
Partial Public Class ZohoApi
    Partial Public Class cTransZoho
        ''' <summary>
        ''' Decided by invoice_number alone. invoice_id is not consulted, so type and trans_id can
        ''' disagree when only one of the two invoice fields is filled.
        ''' </summary>
        Public ReadOnly Property type As String
            Get
                ' When invoice_number is Nothing, the ?. operator yields a null length, the
                ' comparison is null and If treats it as False. So both Nothing and "" give
                ' "credit_note"; for example, "INV-1" gives "invoice".
                Return If(Me.invoice_number?.Length > 0, "invoice", "credit_note")
            End Get
        End Property

        Public Property invoice_id As String
        Public Property creditnote_id As String
        ''' <summary>
        ''' Never set directly; it is recomputed on each read from invoice_id and creditnote_id.
        ''' </summary>
        Public ReadOnly Property trans_id As String
            Get
                ' Falls back to creditnote_id unchanged, which may itself be Nothing or empty. For
                ' example, invoice_id = "" with creditnote_id = "42" returns "42", and both
                ' Nothing returns Nothing.
                Return If(Me.invoice_id?.Length > 0, Me.invoice_id, Me.creditnote_id)
            End Get
        End Property
        Public Property invoice_number As String
        Public Property creditnote_number As String
        ''' <summary>
        ''' Uses the same fallback rule as trans_id but applied to the number fields. It agrees with
        ''' type because both test invoice_number.
        ''' </summary>
        Public ReadOnly Property trans_number As String
            Get
                ' For example, invoice_number Nothing with creditnote_number "CN-7" returns
                ' "CN-7".
                Return If(Me.invoice_number?.Length > 0, Me.invoice_number, Me.creditnote_number)
            End Get
        End Property
        ''' <summary>
        ''' The brackets escape the VB keyword Date, so the member is still named date. It is held
        ''' as a string and not parsed here, as are the other date fields.
        ''' </summary>
        Public Property [date] As String
        Public Property due_date As String
        Public Property offline_created_date_with_time As String
        Public Property customer_id As String
        Public Property customer_name As String
        ''' <summary>
        ''' Reference-typed members such as these lists and hash objects stay Nothing until
        ''' assigned, so callers must check them before enumerating.
        ''' </summary>
        Public Property customer_custom_fields As List(Of Object)
        Public Property customer_custom_field_hash As cCustomer_Custom_Field_Hash
        Public Property email As String
        Public Property currency_id As String
        Public Property invoice_source As String
        Public Property currency_code As String
        Public Property currency_symbol As String
        Public Property currency_name_formatted As String
        Public Property status As String
        ''' <summary>
        ''' Decimal, Boolean and Integer members are value types. When unset they read as 0 or
        ''' False, so a missing amount cannot be told apart from a real zero.
        ''' </summary>
        Public Property unprocessed_payment_amount As Decimal
        Public Property custom_fields As List(Of Object)
        Public Property custom_field_hash As cCustom_Field_Hash
        Public Property recurring_invoice_id As String
        Public Property is_last_child_invoice As Boolean
        Public Property payment_terms As Integer
        Public Property payment_terms_label As String
        Public Property payment_reminder_enabled As Boolean
        Public Property payment_made As Decimal
        Public Property zcrm_potential_id As String
        Public Property zcrm_potential_name As String
        Public Property reference_number As String
        Public Property applied_invoices As String
        Public Property lock_details As cLock_Details
        ''' <summary>
        ''' Each element is a cLine_Items; the list may be Nothing or empty.
        ''' </summary>
        Public Property line_items As List(Of cLine_Items)
        Public Property picklists As List(Of Object)
        Public Property exchange_rate As Decimal
        Public Property is_autobill_enabled As Boolean
        Public Property inprocess_transaction_present As Boolean
        Public Property allow_partial_payments As Boolean
        Public Property price_precision As Integer
        Public Property sub_total As Decimal
        Public Property tax_total As Decimal
        Public Property discount_total As Decimal
        Public Property discount_percent As Decimal
        Public Property discount As Decimal
        Public Property discount_applied_on_amount As Decimal
        Public Property discount_type As String
        Public Property discount_account_id As String
        Public Property discount_account_name As String
        Public Property tax_override_preference As String
        Public Property tds_override_preference As String
        Public Property is_discount_before_tax As Boolean
        Public Property adjustment As Decimal
        Public Property adjustment_description As String
        Public Property shipping_charge_tax_id As String
        Public Property shipping_charge_tax_name As String
        Public Property shipping_charge_tax_type As String
        ''' <summary>
        ''' Unlike the neighbouring shipping amounts, this percentage is typed as a string, as are
        ''' the other shipping tax fields above the Decimal ones.
        ''' </summary>
        Public Property shipping_charge_tax_percentage As String
        Public Property shipping_charge_tax As String
        Public Property bcy_shipping_charge_tax As String
        Public Property shipping_charge_exclusive_of_tax As Decimal
        Public Property shipping_charge_inclusive_of_tax As Decimal
        Public Property shipping_charge_tax_formatted As String
        Public Property shipping_charge_exclusive_of_tax_formatted As String
        Public Property shipping_charge_inclusive_of_tax_formatted As String
        Public Property shipping_charge As Decimal
        Public Property bcy_shipping_charge As Decimal
        Public Property bcy_adjustment As Decimal
        Public Property bcy_sub_total As Decimal
        Public Property bcy_discount_total As Decimal
        Public Property bcy_tax_total As Decimal
        ''' <summary>
        ''' The bcy_ totals sit beside total, balance and the other unprefixed amounts. Nothing in
        ''' this class computes or checks either set against the other or against exchange_rate.
        ''' </summary>
        Public Property bcy_total As Decimal
        Public Property total As Decimal
        Public Property balance As Decimal
        Public Property write_off_amount As Decimal
        Public Property roundoff_value As Decimal
        Public Property transaction_rounding_type As String
        Public Property is_inclusive_tax As Boolean
        Public Property sub_total_inclusive_of_tax As Decimal
        Public Property tax_reg_no As String
        Public Property contact_category As String
        Public Property tax_treatment As String
        Public Property tax_rounding As String
        ''' <summary>
        ''' The tax breakdown is held as cTaxZoho entries and is not summed into tax_total here.
        ''' </summary>
        Public Property taxes As List(Of cTaxZoho)
        Public Property tds_calculation_type As String
        Public Property can_send_invoice_sms As Boolean
        Public Property payment_expected_date As String
        Public Property payment_discount As Decimal
        Public Property stop_reminder_until_payment_expected_date As Boolean
        Public Property last_payment_date As String
        Public Property ach_supported As Boolean
        Public Property ach_payment_initiated As Boolean
        ''' <summary>
        ''' Payment settings are held in a nested cPayment_Options object that may be Nothing.
        ''' </summary>
        Public Property payment_options As cPayment_Options
        Public Property reader_offline_payment_initiated As Boolean
        Public Property contact_persons As List(Of Object)
        Public Property contact_persons_associated As List(Of Object)
        Public Property attachment_name As String
        Public Property documents As List(Of Object)
        Public Property computation_type As String
        Public Property deliverychallans As List(Of Object)
        ''' <summary>
        ''' These are plain string fields like the rest and are not validated.
        ''' </summary>
        Public Property merchant_id As String
        Public Property merchant_name As String
    End Class

End Class
