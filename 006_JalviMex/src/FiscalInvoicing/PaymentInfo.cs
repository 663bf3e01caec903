/*
 * Two payment codes, a due date kept as text, and an integer duration measure.
 */
namespace FiscalInvoicing
{
    internal class PaymentInfo
    {
        public string payment_form_code { get; set; }
        public string payment_method_code { get; set; }
        public string payment_due_date { get; set; }
        public int duration_measure { get; set; }
    }
}
