/*
 * Plain data holder for one invoice line, with quantities and amounts as decimals, identifiers as
 * ints, and nested lists of allowance charges and tax totals.
 */
using System.Collections.Generic;

namespace JalviMex.Propio
{
	public class cLine
	{
		public int unit_measure_id { get; set; }
		public decimal invoiced_quantity { get; set; }
		public decimal line_extension_amount { get; set; }
		public bool free_of_charge_indicator { get; set; }
		/// <summary>
		/// Neither list is initialized here, so both stay null until a caller assigns them.
		/// </summary>
		public List<cAllowanceCharge> allowance_charges { get; set; }
		public List<cTaxTotal> tax_totals { get; set; }
		public string description { get; set; }
		public string notes { get; set; }
		public string Code { get; set; }
		public int type_item_identification_id { get; set; }
		public decimal price_amount { get; set; }
		public decimal base_quantity { get; set; }
	}
}
