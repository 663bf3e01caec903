/*
 * Plain settable holder for a billing reference's number, Uuid and issue date, all kept as
 * strings.
 */
namespace JalviMex.Propio
{
	public class cBillingReference
	{
		public string number { get; set; }
        public string Uuid { get; set; }
		public string issue_date { get; set; }
    }
}
