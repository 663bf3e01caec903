/*
 * Totals block of a document, with the currency code, exchange rate and every total kept as
 * strings.
 */
namespace PellaRa.QuanoTro
{
    public class cResumencomprobante
    {
        public string CodigoMoneda { get; set; }

        /// <summary>
        /// Stored as text, so no conversion with this rate happens inside the class.
        /// </summary>
        public string TipoCambio { get; set; }

        public string TotalGravado { get; set; }

        public string TotalITBMS { get; set; }

        public string TotalISC { get; set; }

        public string TotalAcarreo { get; set; }

        public string TotalSeguro { get; set; }

        public string TotalRecibido { get; set; }

        public string TotalDescuentos { get; set; }

        public string TotalComprobante { get; set; }
    }
}
