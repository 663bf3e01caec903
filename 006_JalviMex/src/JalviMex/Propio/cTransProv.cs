/*
 * Gathers everything for one document in a single mutable object. It holds scalar header values
 * (number, type ids, date and time strings, resolution number, prefix, notes), establishment
 * contact values and mail flags. It also holds references to nested cBillingReference, cCustomer,
 * cLegalMonetaryTotals and cInvoicePeriod objects and to lists of cEmailCcList, cPaymentForm,
 * cAllowanceCharge, cTaxTotal and cLine. The empty constructor creates none of these, so every
 * reference-typed property starts null and callers must build and assign the nested objects
 * themselves. No property computes, validates or cross-checks anything, so consistency between
 * lines, taxes and totals rests entirely with the caller.
 */
namespace JalviMex.Propio
{
    using System;
    using System.Collections.Generic;
    
    
    public class cTransProv
    {
        
        /// <summary>
        /// The nested object reference starts null and stays null unless assigned.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cBillingReference _billing_reference;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _number;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _type_document_id;

        /// <summary>
        /// type_operation_id is a string while type_document_id is an int. Code copying one into
        /// the other needs an explicit conversion.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _type_operation_id;

        /// <summary>
        /// Nullable, so the code can be left absent (null) rather than forced to 0.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Nullable<int> _discrepancyresponsecode;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _discrepancyresponsedescription;

        /// <summary>
        /// Date and time are separate strings, not DateTime, so their format is whatever the caller
        /// writes and nothing here parses or combines them.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _date;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _time;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _resolution_number;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _prefix;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _notes;

        /// <summary>
        /// Each bool flag defaults to false, so a newly built instance has every one of them off
        /// until set.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool _disable_confirmation_text;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _establishment_name;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _establishment_address;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _establishment_phone;

        /// <summary>
        /// The establishment municipality is an int while the other establishment values are
        /// strings. It starts at 0.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _establishment_municipality;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _establishment_email;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool _sendmail;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool _sendmailtome;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool _send_customer_credentials;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _seze;

        /// <summary>
        /// Like all list fields below, this starts null. The constructor does not allocate any
        /// list.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Collections.Generic.List<cEmailCcList> _email_cc_list;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cCustomer _customer;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Collections.Generic.List<cPaymentForm> _payment_form;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cLegalMonetaryTotals _legal_monetary_totals;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Collections.Generic.List<cAllowanceCharge> _allowance_charges;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Collections.Generic.List<cTaxTotal> _tax_totals;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cInvoicePeriod _invoice_period;

        /// <summary>
        /// Invoice lines and credit note lines share the cLine element type but are separate lists.
        /// Nothing here requires that only one of them be filled.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Collections.Generic.List<cLine> _invoice_lines;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private System.Collections.Generic.List<cLine> _credit_note_lines;
        
        /// <summary>
        /// Nothing is initialised here, so all collections and nested objects remain null after
        /// construction.
        /// </summary>
        public cTransProv()
        {
        }
        
        /// <summary>
        /// The setter stores the reference itself, so later changes made through the caller's
        /// variable to the same cBillingReference object show up here too.
        /// </summary>
        public cBillingReference billing_reference
        {
            get
            {
                return this._billing_reference;
            }
            set
            {
                this._billing_reference = value;
            }
        }
        
        /// <summary>
        /// number is kept as a string, so leading zeros or letters survive as written.
        /// </summary>
        public string number
        {
            get
            {
                return this._number;
            }
            set
            {
                this._number = value;
            }
        }
        
        public int type_document_id
        {
            get
            {
                return this._type_document_id;
            }
            set
            {
                this._type_document_id = value;
            }
        }
        
        public string type_operation_id
        {
            get
            {
                return this._type_operation_id;
            }
            set
            {
                this._type_operation_id = value;
            }
        }
        
        /// <summary>
        /// Callers must test HasValue before reading Value, because reading Value on an unset code
        /// throws InvalidOperationException.
        /// </summary>
        public System.Nullable<int> discrepancyresponsecode
        {
            get
            {
                return this._discrepancyresponsecode;
            }
            set
            {
                this._discrepancyresponsecode = value;
            }
        }
        
        public string discrepancyresponsedescription
        {
            get
            {
                return this._discrepancyresponsedescription;
            }
            set
            {
                this._discrepancyresponsedescription = value;
            }
        }
        
        /// <summary>
        /// No validation runs, so an empty string, null or any text is accepted as the date.
        /// </summary>
        public string date
        {
            get
            {
                return this._date;
            }
            set
            {
                this._date = value;
            }
        }
        
        public string time
        {
            get
            {
                return this._time;
            }
            set
            {
                this._time = value;
            }
        }
        
        /// <summary>
        /// resolution_number and prefix are plain strings with no link between them or to number.
        /// </summary>
        public string resolution_number
        {
            get
            {
                return this._resolution_number;
            }
            set
            {
                this._resolution_number = value;
            }
        }
        
        public string prefix
        {
            get
            {
                return this._prefix;
            }
            set
            {
                this._prefix = value;
            }
        }
        
        public string notes
        {
            get
            {
                return this._notes;
            }
            set
            {
                this._notes = value;
            }
        }
        
        /// <summary>
        /// Defaults to false like the other bools. Setting it only changes the stored flag, since
        /// no logic in this class reacts to it.
        /// </summary>
        public bool disable_confirmation_text
        {
            get
            {
                return this._disable_confirmation_text;
            }
            set
            {
                this._disable_confirmation_text = value;
            }
        }
        
        public string establishment_name
        {
            get
            {
                return this._establishment_name;
            }
            set
            {
                this._establishment_name = value;
            }
        }
        
        public string establishment_address
        {
            get
            {
                return this._establishment_address;
            }
            set
            {
                this._establishment_address = value;
            }
        }
        
        public string establishment_phone
        {
            get
            {
                return this._establishment_phone;
            }
            set
            {
                this._establishment_phone = value;
            }
        }
        
        /// <summary>
        /// Any int is accepted here, including 0, which is also the value before assignment.
        /// </summary>
        public int establishment_municipality
        {
            get
            {
                return this._establishment_municipality;
            }
            set
            {
                this._establishment_municipality = value;
            }
        }
        
        public string establishment_email
        {
            get
            {
                return this._establishment_email;
            }
            set
            {
                this._establishment_email = value;
            }
        }
        
        /// <summary>
        /// sendmail, sendmailtome and send_customer_credentials are independent bools, and setting
        /// one leaves the others unchanged.
        /// </summary>
        public bool sendmail
        {
            get
            {
                return this._sendmail;
            }
            set
            {
                this._sendmail = value;
            }
        }
        
        public bool sendmailtome
        {
            get
            {
                return this._sendmailtome;
            }
            set
            {
                this._sendmailtome = value;
            }
        }
        
        public bool send_customer_credentials
        {
            get
            {
                return this._send_customer_credentials;
            }
            set
            {
                this._send_customer_credentials = value;
            }
        }
        
        /// <summary>
        /// seze is stored and returned as a plain string with no conversion, and it is null until
        /// set.
        /// </summary>
        public string seze
        {
            get
            {
                return this._seze;
            }
            set
            {
                this._seze = value;
            }
        }
        
        /// <summary>
        /// Because the list starts null, calling email_cc_list.Add on a fresh instance throws
        /// NullReferenceException. Assign a List&lt;cEmailCcList&gt; first.
        /// </summary>
        public System.Collections.Generic.List<cEmailCcList> email_cc_list
        {
            get
            {
                return this._email_cc_list;
            }
            set
            {
                this._email_cc_list = value;
            }
        }
        
        /// <summary>
        /// The customer reference is shared, not copied, so editing the assigned cCustomer
        /// afterwards changes what this object holds.
        /// </summary>
        public cCustomer customer
        {
            get
            {
                return this._customer;
            }
            set
            {
                this._customer = value;
            }
        }
        
        /// <summary>
        /// Holds a list even when only one payment entry is needed, so a single cPaymentForm must
        /// still be wrapped in a list.
        /// </summary>
        public System.Collections.Generic.List<cPaymentForm> payment_form
        {
            get
            {
                return this._payment_form;
            }
            set
            {
                this._payment_form = value;
            }
        }
        
        /// <summary>
        /// The totals object is not recomputed from the lines, allowances or tax totals. Whatever
        /// the caller assigned is returned unchanged.
        /// </summary>
        public cLegalMonetaryTotals legal_monetary_totals
        {
            get
            {
                return this._legal_monetary_totals;
            }
            set
            {
                this._legal_monetary_totals = value;
            }
        }
        
        /// <summary>
        /// null and an empty list are different states here. An empty list must be assigned
        /// explicitly if "no entries" is meant rather than "not set".
        /// </summary>
        public System.Collections.Generic.List<cAllowanceCharge> allowance_charges
        {
            get
            {
                return this._allowance_charges;
            }
            set
            {
                this._allowance_charges = value;
            }
        }
        
        /// <summary>
        /// The tax totals list is stored by reference, so entries added to the caller's list after
        /// assignment also appear here.
        /// </summary>
        public System.Collections.Generic.List<cTaxTotal> tax_totals
        {
            get
            {
                return this._tax_totals;
            }
            set
            {
                this._tax_totals = value;
            }
        }
        
        public cInvoicePeriod invoice_period
        {
            get
            {
                return this._invoice_period;
            }
            set
            {
                this._invoice_period = value;
            }
        }
        
        /// <summary>
        /// Invoice lines start null. Callers filling this must assign a list before adding cLine
        /// items.
        /// </summary>
        public System.Collections.Generic.List<cLine> invoice_lines
        {
            get
            {
                return this._invoice_lines;
            }
            set
            {
                this._invoice_lines = value;
            }
        }
        
        /// <summary>
        /// credit_note_lines follows the same rule as invoice_lines: null by default, stored by
        /// reference, and nothing checks it against the other list or the totals.
        /// </summary>
        public System.Collections.Generic.List<cLine> credit_note_lines
        {
            get
            {
                return this._credit_note_lines;
            }
            set
            {
                this._credit_note_lines = value;
            }
        }
    }
}
