/*
 * Holds one line's data as fifteen string properties plus a list of cInfoadicional name/value
 * pairs; every value stays unparsed text, so no type, date or range checks happen here.
 */
using System.Collections.Generic;

namespace GarreTec.TFVeImpD
{
    public class cDetallesretencion
    {
        public string numeroLinea { get; set; }
        public string fechaDocumento { get; set; }
        public string serieDocumento { get; set; }
        public string tipoDocumento { get; set; }
        public string numeroDocumento { get; set; }
        public string numeroControl { get; set; }
        public string tipoTransaccion { get; set; }
        public string montoTotal { get; set; }
        public string montoExento { get; set; }
        public string baseImponible { get; set; }
        public string porcentajeIVA { get; set; }
        public string montoIVA { get; set; }
        public string retenidoIVA { get; set; }
        public string percibido { get; set; }
        public string moneda { get; set; }
        /// <summary>
        /// Reuses the same pair type as the item class; with no initializer it starts as null.
        /// </summary>
        public List<cInfoadicional> infoAdicionalItem { get; set; }
    }
}
