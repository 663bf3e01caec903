/*
 * Number and date of a document that another document refers to.
 */
namespace PellaRa.FacturaFacil
{
    public class cReferred
    {
        public string fd_number { get; set; }
        public string fd_date { get; set; }
    }
}
