' Nested inside ZohoApi, cTransZoho holds the state of one transaction document as private fields
' only: customer and contact identifiers, text such as notes and terms, money amounts, status
' flags, addresses, line items and taxes. No methods or properties appear here, so this code never
' reads, validates or links these fields, and it imposes no call order. Money is held as Decimal
' and flags as Boolean. Nested data uses separate classes such as cLine_Items or untyped List(Of
' Object). Every field keeps its type's default until something assigns it.
Partial Public Class ZohoApi
    Partial Public Class cTransZoho
        ''' <summary>
        ''' Identifiers here are plain Strings, and an unassigned String is Nothing rather than an
        ''' empty string, so comparisons or method calls on these fields must allow for Nothing.
        ''' </summary>
        Private _customerId As String
        Private _currencyCode As String
        Private _referenceNumber As String
        Private _notes3 As String
        Private _terms2 As String
        Private _subject As String
        Private _salesperson As String
        Private _status3 As String
        Private _templateId As String
        ''' <summary>
        ''' Lists declared without New, like this one, stay Nothing until assigned, so a For Each
        ''' over them throws NullReferenceException if nothing has assigned them; List(Of Object)
        ''' elements also need casting before their members can be used.
        ''' </summary>
        Private _attachments As List(Of Object)
        ''' <summary>
        ''' Nested objects such as this hash are also Nothing by default, so any member access needs
        ''' a null check first.
        ''' </summary>
        Private _customerCustomFieldHash As cCustomer_Custom_Field_Hash
        Private _purchaseOrderRef As String
        Private _orderNumber As String
        Private _paymentTerms As String
        Private _deliveryMethod As String
        Private _reason As String
        Private _salesOrderNumber As String
        Private _pdfUrl As String
        ''' <summary>
        ''' Amounts use Decimal, which keeps base-ten fractions exact, so adding 0.10 ten times
        ''' gives exactly 1.00; an unassigned amount is zero and cannot be told apart from a real
        ''' zero.
        ''' </summary>
        Private _adjustment2 As Decimal
        Private _customFieldList As List(Of Object)
        Private _customFieldHash As cCustom_Field_Hash
        Private _emailAddress As String
        Private _isSent As Boolean
        Private _pageCount As Integer
        Private _createdBy As String
        Private _isDraft As Boolean
        Private _shippingCharge As Decimal
        Private _discountType As String
        Private _signature As String
        Private _paymentMode As String
        Private _sourceIdentifier As String
        Private _lockDetails As cLock_Details
        ''' <summary>
        ''' Unlike most lists here, line items are typed as cLine_Items, so their members are
        ''' reachable without casts.
        ''' </summary>
        Private _lineItems As List(Of cLine_Items)
        Private _recurringProfiles As List(Of Object)
        ''' <summary>
        ''' Tax, subtotal, balance and total are separate fields; nothing in this class derives one
        ''' from another, so changing line items does not update any of them.
        ''' </summary>
        Private _taxTotal As Decimal
        Private _isTaxInclusive As Boolean
        Private _isArchived As Boolean
        Private _isOverdue As Boolean
        Private _decimalPlaces As Integer
        Private _subTotal As Decimal
        Private _balance3 As Decimal
        Private _totalAmount As Decimal
        Private _amountPaid As Decimal
        Private _creditsApplied As Decimal
        Private _writeOffAmount As Decimal
        Private _rejectionReason As String
        Private _trackingNumber As String
        Private _vehicleNumber As String
        Private _carrier As String
        Private _comments As String
        Private _canSendInMail As Boolean
        Private _exchangeRate As Decimal
        Private _footerText As String
        Private _headerText As String
        Private _invoiceUrl As String
        Private _approvalStatus As String
        Private _referralCode As String
        Private _sentTo As String
        Private _externalId As String
        Private _discountAmount As Decimal
        Private _roundOff As Decimal
        Private _shipmentMode As String
        Private _channel As String
        Private _source3 As String
        Private _tdsAmount As Decimal
        Private _tcsAmount As Decimal
        ''' <summary>
        ''' The CGST, SGST, IGST and cess amounts are held independently, and no field computes
        ''' their sum.
        ''' </summary>
        Private _cgstAmount As Decimal
        Private _sgstAmount As Decimal
        Private _igstAmount As Decimal
        Private _cessAmount As Decimal
        Private _shippingTax As Decimal
        Private _adjustmentTax As Decimal
        Private _itemTotal As Decimal
        Private _paidOnline As Decimal
        Private _writtenOff As Decimal
        Private _paymentId As String
        Private _isViewed As Boolean
        Private _unusedCredit As Decimal
        Private _currencySymbol As String
        Private _customerName As String
        Private _companyName As String
        Private _companyId As String
        Private _taxes3 As List(Of cTaxZoho)
        Private _deliveryNote As String
        Private _isEmailEnabled As Boolean
        Private _ownerName As String
        Private _paymentDueAmount As Decimal
        Private _hasAttachments As Boolean
        Private _websiteUrl As String
        Private _isReverseCharge As Boolean
        Private _isClientReviewed As Boolean
        Private _paymentOptions As cPayment_Options
        Private _isAutoBilled As Boolean
        Private _notesHistory As List(Of Object)
        Private _commentsHistory As List(Of Object)
        Private _placeOfSupply As String
        Private _bundles As List(Of Object)
        Private _gstTreatment As String
        Private _documents2 As List(Of Object)
        Private _gstin As String
        Private _vatNumber As String
        Private _ecommOperatorIdValue As String
        Private _ecommOperatorNameValue As String
        Private _ewayBillNumber As String
        Private _irnNumber As String
        Private _payments As List(Of Object)
        Private _refunds As List(Of Object)
        Private _contactPersons As List(Of cContact_Persons_Details)
        Private _contact2 As cContact
        Private _contactId As String
        Private _contactType As String
        Private _isCustomerPortalEnabled As Boolean
        Private _paymentTermsDays As Integer
        ''' <summary>
        ''' Reminder, viewed and creation times are Strings, so ordering or date arithmetic on them
        ''' needs parsing first; comparing the raw strings orders them by characters only.
        ''' </summary>
        Private _lastReminderSentDateValue As String
        Private _nextReminderDateFormattedValue As String
        Private _isRecurring As Boolean
        Private _clientViewedTimeValue As String
        Private _isAutoPay As Boolean
        Private _mailFirstViewedTimeValue As String
        Private _branchName As String
        Private _submitterIdValue As String
        Private _approverIdValue As String
        Private _createdAt As String
        Private _submittedByValue As String
        Private _submittedByNameValue As String
        Private _cancelReason As String
        Private _submittedByPhotoUrlValue As String
        Private _internalNotes As String
        Private _shippingMethod As String
        Private _customerNotes As String
        Private _notesValue As String
        Private _emailSubject As String
        Private _billingAddress As cBilling_Address
        Private _shippingAddress As cShipping_Address
        Private _accountName As String
        Private _accountCode As String
        ''' <summary>
        ''' This Boolean is stored apart from _canSendInMail, and assigning one leaves the other
        ''' unchanged.
        ''' </summary>
        Private _canSendInMailValue As Boolean
        ''' <summary>
        ''' Only this field and _dueDate are typed Date. An unassigned Date holds the type's minimum
        ''' value rather than Nothing, so "not set" shows only as that value.
        ''' </summary>
        Private _createdTimeValue As Date
        Private _dueDate As Date
        Private _createdDateValue As String
        Private _createdByIdValue As String
        Private _createdByNameValue As String
        Private _costCenter As String
        Private _department3 As String
        Private _pageHeightValue As String
        Private _orientationValue As String
        ''' <summary>
        ''' This field is a String, not a Boolean, so any yes/no meaning has to be parsed from its
        ''' text.
        ''' </summary>
        Private _isBackorderValue As String
        Private _division As String
        Private _colorCodeValue As String
        Private _currentSubStatusIdValue As String
        Private _category As String
        Private _journalEntries As List(Of Object)
        Private _estimateIdValue As String
        Private _isClientReviewSettingsEnabledValue As Boolean
        Private _minimumAmount As Decimal
        ''' <summary>
        ''' This Decimal is separate from _creditsApplied, and a value set in one is not reflected
        ''' in the other.
        ''' </summary>
        Private _creditsAppliedValue As Decimal
        Private _markupAmount As Decimal
        Private _notificationEmail As String
        ''' <summary>
        ''' Integer counts like this one default to zero when unassigned.
        ''' </summary>
        Private _noOfCopiesValue As Integer
        Private _isLocked As Boolean
        Private _customerDefaultBillingAddressValue As cCustomer_Default_Billing_Address
        Private _includesPackageTrackingInfoValue As Boolean
        Private _approversListValue As List(Of Object)
        ''' <summary>
        ''' QR data is held as a cQr_Code reference, which is Nothing until set.
        ''' </summary>
        Private _qrCode As cQr_Code
    End Class
End Class
