/*
 * Result of a service call for one document: response text, cufe, QR data, XML, PDF URL, messages,
 * identifiers, the original document, and rejection and duplication flags.
 */
using System.Collections.Generic;

namespace PellaRa.FacturaFacil
{
    public class cRespWS
    {

        public string service_response { get; set; }
        public string qr_code_data { get; set; }
        public string cufe { get; set; }
        public string xml { get; set; }
        public List<cMessage> messages { get; set; }
        public bool rejected { get; set; }
        public string pdf_url { get; set; }
        public string branch { get; set; }
        public string pos { get; set; }
        public string document_type { get; set; }
        public string document_number { get; set; }
        /// <summary>
        /// Typed as object here, unlike the string uuid in cOriginal.
        /// </summary>
        public object document_uuid { get; set; }
        public cOriginal original { get; set; }
        public bool duplicated { get; set; }

    }


}
