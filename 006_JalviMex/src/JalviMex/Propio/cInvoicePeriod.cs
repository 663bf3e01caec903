/*
 * Holds an invoice period's start and end dates as plain strings, with no parsing or checks.
 */
namespace JalviMex.Propio
{
	public class cInvoicePeriod
	{
		public string start_date { get; set; }
		public string end_date { get; set; }
	}
}
