/*
 * Plain data holder for one document: number, receptor, reference to another document, items,
 * payments, type, info, destination country and export info.
 */
using System.Collections.Generic;

namespace PellaRa.FacturaFacil
{
    public class cDocument
    {
        public string fd_number { get; set; }
        public cReceptor receptor { get; set; }
        public cReferred referred { get; set; }
        /// <summary>
        /// Lists have no initializer and stay null until assigned.
        /// </summary>
        public List<cItem> items { get; set; }
        public List<cPayment> payments { get; set; }

        public string type { get; set; }
        public string info { get; set; }
        public string dest_country { get; set; }
        public cExport_info export_info { get; set; }
    }
}
