/*
 * Groups six decimal invoice totals, each set on its own; nothing here computes them or checks
 * that they agree, such as payable against tax-inclusive.
 */
namespace FiscalInvoicing
{
    internal class MonetaryTotal
    {
        public decimal line_extension_amount { get; set; }
        public decimal tax_exclusive_amount { get; set; }
        public decimal tax_inclusive_amount { get; set; }
        public decimal allowance_total_amount { get; set; }
        public decimal charge_total_amount { get; set; }
        public decimal payable_amount { get; set; }
    }
}
