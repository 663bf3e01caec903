/*
 * Header values that pair with a document in a transaction.
 */
namespace PellaRa.FacturaFacil
{
    public class cHeader
    {
        public string id { get; set; }
        public string environment { get; set; }
        public string pos { get; set; }
        /// <summary>
        /// Typed as object, so any value fits.
        /// </summary>
        public object branch { get; set; }
        public string issue_date { get; set; }
    }
}
