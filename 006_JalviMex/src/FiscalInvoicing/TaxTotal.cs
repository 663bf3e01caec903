/*
 * Per-tax-code total whose amounts are plain decimals, so unset ones default to zero, not null.
 */
namespace FiscalInvoicing
{
    internal class TaxTotal
    {
        public string tax_code { get; set; }
        public decimal percent { get; set; }
        public decimal tax_amount { get; set; }
        public decimal taxable_amount { get; set; }
    }
}
