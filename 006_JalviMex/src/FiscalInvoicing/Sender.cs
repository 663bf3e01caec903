using System;
using System.Collections.Generic;
using RestSharp;
using Newtonsoft.Json;
using JalviMex.eMision;

namespace FiscalInvoicing
{
	/// <summary>
	/// Shape of the invoice JSON body; property names become the JSON keys exactly as written,
	/// except where JsonProperty gives another key. One class serves invoices, credit notes and
	/// debit notes, each with its own line list.
	/// </summary>
	class Invoice 
	{
		[JsonProperty("send")]
		public bool Send { get; set; }
		public BillingReference billing_reference { get; set; }
		public cInvoicePeriod invoice_period { get; set; }
		public CorrectionConcept discrepancy_response { get; set; }
		public int number { get; set; }
		public string prefix { get; set; }
		public List<Note> notes { get; set; }
		public string document_type_code { get; set; }
		public string operation_type_code { get; set; }
		public string resolution_number { get; set; }
		/// <summary>
		/// Date and time are plain strings, so their format is whatever the caller puts in;
		/// Json.NET applies no date conversion to them.
		/// </summary>
		[JsonProperty("date")]
		public string IssueDate { get; set; }
		[JsonProperty("time")]
		public string IssueTime { get; set; }
		public string currency_type_code { get; set; }
		public Customer customer { get; set; }
		public List<PaymentInfo> payment_forms { get; set; }
		public List<AllowanceCharge> allowance_charges { get; set; }
		public MonetaryTotal requested_monetary_totals { get; set; }
		public List<InvoiceLine> invoice_lines { get; set; }
		/// <summary>
		/// Credit and debit note lines reuse InvoiceLine, so any field added there appears in all
		/// three lists.
		/// </summary>
		public List<InvoiceLine> credit_note_lines { get; set; }
		public List<InvoiceLine> debit_note_lines { get; set; }
		public List<TaxSubtotal> tax_totals { get; set; }
		public List<TaxTotal> withholding_tax_totals { get; set; }
		public MonetaryTotal legal_monetary_totals { get; set; }
		public DocumentReference order_reference { get; set; }
	}

	class Customer
	{
	    public string identification_number { get; set; }
	    /// <summary>
	    /// A nullable int serializes as "dv": null when unset, unless the serializer settings omit
	    /// nulls.
	    /// </summary>
	    [JsonProperty("dv")]
	    public Nullable<int> VerificationDigit { get; set; }
	    [JsonProperty("name")]
	    public string Name { get; set; }
	    /// <summary>
	    /// Held as a long, the phone goes out as a JSON number, so leading zeros and characters
	    /// such as '+' cannot be kept.
	    /// </summary>
	    public long phone { get; set; }
	    public string address { get; set; }
	    public string email { get; set; }
	    public string merchant_registration { get; set; }
	    public string identification_type_code { get; set; }
	    public string language_code { get; set; }
	    public string organization_type_code { get; set; }
	    public string country_code { get; set; }
	    public string municipality_code { get; set; }
	    public string regime_type_code { get; set; }
	    public string tax_code { get; set; }
	    public string liability_type_code { get; set; }
	}

	class InvoiceLine
	{
	    public string unit_measure_code { get; set; }
	    /// <summary>
	    /// Quantities and amounts are decimal, so they serialize as JSON numbers without binary
	    /// floating-point rounding.
	    /// </summary>
	    public decimal invoiced_quantity { get; set; }
	    public decimal line_extension_amount { get; set; }
	    public bool free_of_charge_indicator { get; set; }
	    public string description { get; set; }
	    /// <summary>
	    /// Serialized under the key "code", not "ItemCode".
	    /// </summary>
	    [JsonProperty("code")]
	    public string ItemCode { get; set; }
	    public string item_identification_type_code { get; set; }
	    public decimal price_amount { get; set; }
	    public decimal base_quantity { get; set; }
	    public List<AllowanceCharge> allowance_charges { get; set; }
	    public List<TaxTotal> withholding_tax_totals { get; set; }
	    public List<TaxSubtotal> tax_totals { get; set; }
	    /// <summary>
	    /// Typed as object, so its JSON form depends on the runtime value assigned: a string, a
	    /// DateTime or null each serialize differently.
	    /// </summary>
	    public object item_expiration_date { get; set; }
	    public string item_text { get; set; }
		public string reference_price_code { get; set; }
	}
}
