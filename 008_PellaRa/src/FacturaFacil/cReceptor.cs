/*
 * Receptor of a document: type, name, ruc type, ruc, dv, address, email, location and country, all
 * kept as plain strings.
 */
namespace PellaRa.FacturaFacil
{
    public class cReceptor
    {
        public string type { get; set; }
        public string name { get; set; }
        public string ruc_type { get; set; }
        public string address { get; set; }
        public string email { get; set; }
        public string ruc { get; set; }
        public string dv { get; set; }
        public string location { get; set; }
        public string country { get; set; }
    }
}
