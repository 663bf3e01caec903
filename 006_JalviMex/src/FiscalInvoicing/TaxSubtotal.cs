/*
 * Holds one tax subtotal; its numeric fields are nullable, so any field a given subtotal doesn't
 * use can stay null instead of reading as zero.
 */
using System;

namespace FiscalInvoicing
{
    internal class TaxSubtotal
    {
        public string tax_code { get; set; }
        public Nullable<decimal> taxable_amount { get; set; }
        public Nullable<decimal> tax_amount { get; set; }
        public Nullable<decimal> percent { get; set; }
        public Nullable<decimal> per_unit_amount { get; set; }
        public string unit_measure_code { get; set; }
        public Nullable<decimal> base_unit_measure { get; set; }

        /// <summary>
        /// Fills only the code, taxable amount, tax amount and percent; per_unit_amount,
        /// unit_measure_code and base_unit_measure remain null.
        /// </summary>
        public static TaxSubtotal Create(string taxCode, decimal taxableAmount, decimal taxAmount, decimal percent)
        {
            return new TaxSubtotal
            {
                tax_code = taxCode,
                taxable_amount = taxableAmount,
                tax_amount = taxAmount,
                percent = percent
            };
        }
    }
}
