using System;

namespace FiscalInvoicing
{
    /// <summary>
    /// One payment-means entry of a document: ID is the payment form ("1" cash, "2" credit) and
    /// PaymentMeansCode the DIAN means code; a credit entry carries its due date and its length in
    /// days.
    /// </summary>
    internal class PaymentMeans
    {
        public string ID { get; set; }
        public string PaymentMeansCode { get; set; }
        public DateTime? PaymentDueDate { get; set; }
        public int DurationMeasure { get; set; }

        /// <summary>
        /// Cash payment with the means code given as text (e.g. "31", or the code before the colon
        /// of a described instrument).
        /// </summary>
        public static PaymentMeans Create(string sCode)
        {
            return new PaymentMeans { ID = "1", PaymentMeansCode = sCode };
        }

        /// <summary>
        /// Cash payment by instrument type (cTransERP.lPaysAll): -1 cash "10", -2 cheque "20", 1 debit
        /// card "49", 2 to 5 credit cards "48"; any other type (advance, ...) is "ZZZ" (mutual
        /// agreement).
        /// </summary>
        public static PaymentMeans Create(int iTipoIns)
        {
            string sCode;
            switch (iTipoIns)
            {
                case -1: sCode = "10"; break;
                case -2: sCode = "20"; break;
                case 1: sCode = "49"; break;
                case 2:
                case 3:
                case 4:
                case 5: sCode = "48"; break;
                default: sCode = "ZZZ"; break;
            }
            return Create(sCode);
        }

        /// <summary>
        /// Credit payment due at the end of the validity period, the instrument not yet defined ("1").
        /// </summary>
        public static PaymentMeans Create(DateTime dtInicio, DateTime dtFinal)
        {
            return new PaymentMeans
            {
                ID = "2",
                PaymentMeansCode = "1",
                PaymentDueDate = dtFinal,
                DurationMeasure = (dtFinal.Date - dtInicio.Date).Days
            };
        }
    }

    /// <summary>
    /// One tax as the REST senders send it: base and percent, or amount per unit for fixed-value
    /// taxes.
    /// </summary>
    internal class TaxLine
    {
        public string tax_code { get; set; }
        public decimal? tax_amount { get; set; }
        public decimal? taxable_amount { get; set; }
        public decimal? percent { get; set; }
        public decimal? per_unit_amount { get; set; }
        public decimal? base_unit_measure { get; set; }
        public string unit_measure_code { get; set; }
    }
}
