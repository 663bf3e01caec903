/*
 * Holds one message entry: code, text, field name, path and type, all strings.
 */
namespace PellaRa.FacturaFacil
{
    public class cMessage
    {
        public string code { get; set; }
        public string message { get; set; }
        public string field_name { get; set; }
        public string path { get; set; }
        public string type { get; set; }
    }
}
