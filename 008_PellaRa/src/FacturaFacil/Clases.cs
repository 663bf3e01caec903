/*
 * Declares four property-only classes with no logic. An item owns a list of tax entries, while
 * payment and export details stand alone, and every value except the item's line number is kept as
 * a string.
 */
using System.Collections.Generic;

namespace PellaRa.FacturaFacil
{
    public class cItem
    {
        /// <summary>
        /// This is the only integer field, and nothing here checks that line numbers are unique or
        /// ordered.
        /// </summary>
        public int line { get; set; }
        /// <summary>
        /// Held as text, so any numeric formatting or parsing happens outside these classes.
        /// </summary>
        public string price { get; set; }
        public string quantity { get; set; }
        public string mu { get; set; }
        public string description { get; set; }
        /// <summary>
        /// This stays null until a caller assigns a list, so readers must handle null as well as
        /// empty.
        /// </summary>
        public List<cTaxPAC> taxes { get; set; }
        public string discount { get; set; }
        public string internal_code { get; set; }
        public string gns { get; set; }
    }

    public class cTaxPAC
    {
        public string type { get; set; }
        public string amount { get; set; }
        public string code { get; set; }
    }

    public class cPayment
    {
        public string type { get; set; }
        public string amount { get; set; }
        public string description { get; set; }
    }

    public class cExport_info
    {
        public string incoterms { get; set; }
        public string currency { get; set; }
        public string currency_desc { get; set; }
        public string exchange_rate { get; set; }
        public string value { get; set; }
        public string port_of_shipment { get; set; }
    }
}
