/*
 * Details of an original document, reachable from a service response.
 */
using System;

namespace PellaRa.FacturaFacil
{
    public class cOriginal
    {
        public string cufe { get; set; }
        /// <summary>
        /// Defaults to DateTime.MinValue if never assigned.
        /// </summary>
        public DateTime process_date { get; set; }
        public string document_uuid { get; set; }
        public string qr_code_data { get; set; }
        public string pdf_url { get; set; }
    }


}
