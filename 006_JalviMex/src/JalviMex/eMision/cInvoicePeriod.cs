/*
 * Holds an invoice period's start and end dates as unchecked strings.
 */
namespace JalviMex.eMision
{
    public class cInvoicePeriod
    {
        public string start_date { get; set; }
        public string end_date { get; set; }
    }
}
