/*
 * Root request object that gathers header fields and nested pieces such as taxes, summary totals,
 * withholding, associated documents, discounts and send type. Monetary totals are strings, so
 * formatting and precision are left to whoever fills them. Nested objects stay null until
 * assigned, and each wrapper among them holds a single item.
 */
using System;

namespace PellaRa.QuanoTro
{
    public class cRequerimiento
    {
        public string Codigo {  get; set; }

        public string NaturalezaOperacion { get; set; }

        public string TipoOperacion { get; set; }

        public string DestinoOperacion { get; set; }

        public string TipoEmision { get; set; }

        /// <summary>
        /// Defaults to DateTime.MinValue when never set, since DateTime is a value type.
        /// </summary>
        public DateTime FechaEmision { get; set; }

        public string RucEmisor { get; set; }

        public string Establecimiento { get; set; }

        public string Punto { get; set; }

        public string NumeroDocumento { get; set; }

        public string CondicionVenta { get; set; }

        public string TotalSinImpuestos { get; set; }

        public string TotalConImpuestos { get; set; }

        public cTipoenvio TipoEnvio { get; set; }

        public cResumencomprobante ResumenComprobante { get; set; }

        public cRetencion Retencion { get; set; }

        public cImpuestos Impuestos { get; set; }

        public cDocumentosasociados DocumentosAsociados { get; set; }

        public cDescuentos Descuentos { get; set; }

        public cPagos Pagos { get; set; }

        public cPlazospagos PlazosPago { get; set; }

        public cCliente Cliente { get; set; }

        public cDetalles Detalles { get; set; }

        public cDetalleExportacion DetalleExportacion { get; set; }

        public cInformacionAdicional InformacionAdicional { get; set; }

    }
}
