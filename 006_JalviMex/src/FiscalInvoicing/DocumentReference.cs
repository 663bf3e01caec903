/*
 * Pairs a document id with an issue date, both kept as unvalidated strings.
 */
namespace FiscalInvoicing
{
    internal class DocumentReference
    {
        public string id { get; set; }
        public string issue_date { get; set; }
    }
}
