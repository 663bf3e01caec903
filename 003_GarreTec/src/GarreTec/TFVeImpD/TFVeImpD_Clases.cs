/*
 * Property bags for the digital-invoice document. A transaction wraps an electronic document,
 * whose header holds identification, seller, buyer and two totals blocks, each with tax subtotals
 * and payment methods. Amounts, dates and counts are all strings, so the mapper formats them
 * before assignment.
 */
using System.Collections.Generic;

namespace GarreTec.TFVeImpD
{
    // The document the digital-invoicing service receives at "enviar". Property names are its JSON keys.
    public class cTransFD
    {
        public cDocumentoelectronico documentoElectronico { get; set; }
    }

    public class cDocumentoelectronico
    {
        public cEncabezado encabezado { get; set; }
        public List<cDetallesitem> detallesItems { get; set; }
        public List<cDetallesretencion> detallesRetencion { get; set; }
        /// <summary>
        /// Both are typed object, and the mapper sets them and sujetoRetenido to null.
        /// </summary>
        public object viajes { get; set; }
        public List<cInfoadicional> infoAdicional { get; set; }
        public object guiaDespacho { get; set; }
    }

    public class cEncabezado
    {
        public cIdentificaciondocumento identificacionDocumento { get; set; }
        public cVendedor vendedor { get; set; }
        public cComprador comprador { get; set; }
        public object sujetoRetenido { get; set; }
        public cTotales totales { get; set; }
        /// <summary>
        /// Same shape as totales. The mapper fills Moneda and TipoCambio only here and leaves
        /// formasPago null here.
        /// </summary>
        public cTotales TotalesOtraMoneda { get; set; }
    }

    public class cIdentificaciondocumento
    {
        public string tipoDocumento { get; set; }
        public string numeroDocumento { get; set; }
        public string tipoProveedor { get; set; }
        public string tipoTransaccion { get; set; }
        public string numeroPlanillaImportacion { get; set; }
        public string numeroExpedienteImportacion { get; set; }
        public string serieFacturaAfectada { get; set; }
        public string numeroFacturaAfectada { get; set; }
        public string fechaFacturaAfectada { get; set; }
        public string montoFacturaAfectada { get; set; }
        public string comentarioFacturaAfectada { get; set; }
        public string regimenEspTributacion { get; set; }
        public string fechaEmision { get; set; }
        public string fechaVencimiento { get; set; }
        public string horaEmision { get; set; }
        /// <summary>
        /// The one non-string value in identification; the mapper always sends false.
        /// </summary>
        public bool anulado { get; set; }
        public string tipoDePago { get; set; }
        public string serie { get; set; }
        public string sucursal { get; set; }
        public string tipoDeVenta { get; set; }
        public string moneda { get; set; }
    }

    public class cVendedor
    {
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string numCajero { get; set; }
    }

    public class cComprador
    {
        public string tipoIdentificacion { get; set; }
        public string numeroIdentificacion { get; set; }
        public string razonSocial { get; set; }
        public string direccion { get; set; }
        public string pais { get; set; }
        /// <summary>
        /// Lists even for single values: the mapper sends one phone, and the client email followed
        /// by any configured extra addresses.
        /// </summary>
        public List<string> telefono { get; set; }
        public List<string> correo { get; set; }
    }

    public class cTotales
    {
        public string nroItems { get; set; }
        public string montoGravadoTotal { get; set; }
        public string montoExentoTotal { get; set; }
        public string subtotal { get; set; }
        public string totalAPagar { get; set; }
        public string totalIVA { get; set; }
        public string montoTotalConIVA { get; set; }
        public string montoEnLetras { get; set; }
        public string totalDescuento { get; set; }
        public string Moneda { get; set; }
        public string TipoCambio { get; set; }
        /// <summary>
        /// When the transaction has an exempt amount, the exempt entry comes last, after the
        /// per-tax entries.
        /// </summary>
        public List<cImpuestossubtotal> impuestosSubtotal { get; set; }
        public List<cFormaspago> formasPago { get; set; }
    }

    public class cImpuestossubtotal
    {
        public string codigoTotalImp { get; set; }
        public string alicuotaImp { get; set; }
        public string baseImponibleImp { get; set; }
        public string valorTotalImp { get; set; }
    }

    public class cFormaspago
    {
        public string descripcion { get; set; }
        public string fecha { get; set; }
        public string forma { get; set; }
        public string monto { get; set; }
        public string moneda { get; set; }
        public string tipoCambio { get; set; }
    }
}
