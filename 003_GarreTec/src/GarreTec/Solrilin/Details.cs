/*
 * Plain data holders for one document line: quantity, prices and tax figures, plus a nested
 * cExtra; nothing here computes or checks any value.
 */
using System;

namespace GarreTec.Solrilin
{
	public class cDetails
	{
		public string Description { get; set; }
		public decimal Quantity { get; set; }
		public decimal UnitPrice { get; set; }
		public decimal Amount { get; set; }
		public decimal TaxAmount { get; set; }
		public decimal TaxPercent { get; set; }
		/// <summary>
		/// Held as an int, not a bool, so any integer can be stored.
		/// </summary>
		public int IsExempt { get; set; }
		public string OperationCode { get; set; }
		public decimal TotalAmount { get; set; }
		public cExtra Extra { get; set; }
	}

	public class cExtra
	{
		/// <summary>
		/// Nullable, so either date may be absent.
		/// </summary>
		public DateTime? DueDate { get; set; }
		public DateTime? ExchangeRateDate { get; set; }
		public string QuantityDays { get; set; }
		public string Batch { get; set; }
	}
}
