/*
 * Holds one tax entry whose amounts, rate and unit fields are nullable, so an unset value stays
 * null rather than zero; only TaxId defaults to 0.
 */
namespace JalviMex.Propio
{
	public class cTaxTotal
	{
		public int TaxId { get; set; }
		public decimal? tax_amount { get; set; }
		public decimal? taxable_amount { get; set; }
		public decimal? percent { get; set; }
		public decimal? per_unit_amount { get; set; }
		public string unit_measure_code { get; set; }
		public int? unit_measure_id { get; set; }
		public decimal? base_unit_measure { get; set; }
	}
}
