/*
 * Three text fields referencing a billing document; its issue date stays an unparsed string.
 */
namespace FiscalInvoicing
{
    internal class BillingReference
    {
        public string number { get; set; }
        public string uuid { get; set; }
        public string issue_date { get; set; }
    }
}
