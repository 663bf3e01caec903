/*
 * Data classes with no logic for the e-CF header identification, issuer, totals, foreign-currency
 * totals and item lines. Every amount, date and code is a string, so its text is sent exactly as
 * the builder formats it, for example "100.00" keeps its two decimals. cIdentificacionDocumento
 * holds cTablaFormasPago entries, and cDetallesItem nests cOtraMonedaDetalle and
 * cTablaSubDescuento entries; cEmisor and cTotales stand alone. Members typed object take whatever
 * structure is assigned and serialize it as it is.
 */
using System.Collections.Generic;

namespace TelteVan.CyneNex
{
    // Blocks of the e-CF document that Transaccion.CtrTransaccion fills. Property names are the JSON keys sent.
    public class cIdentificacionDocumento
    {
        public string TipoDocumento { get; set; }
        /// <summary>
        /// Envio reads this value after a successful send for the status request and stores it as
        /// HaciendaRespuesta, so it must match what the service accepted.
        /// </summary>
        public string NCF { get; set; }
        /// <summary>
        /// The per-type expiries come from RegConfig.Vencimiento as "type:expiry" pairs, for
        /// example "31:31-12-2025" for type 31.
        /// </summary>
        public string FechaVencimientoSecuencia { get; set; }
        public string IndicadorEnvioDiferido { get; set; }
        public string IndicadorMontoGravado { get; set; }
        public string IndicadorNotaCredito { get; set; }
        public string TipoIngresos { get; set; }
        public string TipoPago { get; set; }
        public string FechaLimitePago { get; set; }
        public string TerminoPago { get; set; }
        /// <summary>
        /// A list, so it serializes as a JSON array with one object per payment form.
        /// </summary>
        public List<cTablaFormasPago> TablaFormasPago { get; set; }
        public string TipoCuentaPago { get; set; }
        public string NumeroCuentaPago { get; set; }
        public string BancoPago { get; set; }
        public string FechaDesde { get; set; }
        public string FechaHasta { get; set; }
    }

    public class cTablaFormasPago
    {
        /// <summary>
        /// Form and amount are both strings, so the builder decides the code text and the decimal
        /// places.
        /// </summary>
        public string Forma { get; set; }
        public string Monto { get; set; }
    }

    public class cEmisor
    {
        /// <summary>
        /// RegConfig exposes values with these same names, read from credential entries 2 to 9.
        /// </summary>
        public string RNC { get; set; }
        public string RazonSocial { get; set; }
        public string NombreComercial { get; set; }
        public string Sucursal { get; set; }
        public string Direccion { get; set; }
        public string Municipio { get; set; }
        public string Provincia { get; set; }
        /// <summary>
        /// RegConfig builds such a list from credential entry 8. For example, "8091, ,8092" splits,
        /// trims and drops the blank entry, leaving two phones.
        /// </summary>
        public List<string> TablaTelefono { get; set; }
        public string Correo { get; set; }
        public string WebSite { get; set; }
        public string ActividadEconomica { get; set; }
        public string CodigoVendedor { get; set; }
        public string NumeroFacturaInterna { get; set; }
        public string NumeroPedidoInterno { get; set; }
        public string ZonaVenta { get; set; }
        public string RutaVenta { get; set; }
        public string InformacionAdicional { get; set; }
        public string FechaEmision { get; set; }
    }

    public class cTotales
    {
        public string MontoGravadoTotal { get; set; }
        public string MontoGravadoI1 { get; set; }
        public string MontoGravadoI2 { get; set; }
        public string MontoGravadoI3 { get; set; }
        public string MontoExento { get; set; }
        public string ITBIS1 { get; set; }
        public string ITBIS2 { get; set; }
        public string ITBIS3 { get; set; }
        public string TotalITBIS { get; set; }
        public string TotalITBIS1 { get; set; }
        public string TotalITBIS2 { get; set; }
        public string TotalITBIS3 { get; set; }
        public string MontoImpuestoAdicional { get; set; }
        /// <summary>
        /// Typed object, so any nested structure or null can be assigned; its JSON shape depends
        /// entirely on what is set.
        /// </summary>
        public object ImpuestosAdicionales { get; set; }
        public string MontoTotal { get; set; }
        public string MontoNoFacturable { get; set; }
        public string MontoPeriodo { get; set; }
        public string SaldoAnterior { get; set; }
        public string MontoAvancePago { get; set; }
        public string ValorPagar { get; set; }
        public string TotalITBISRetenido { get; set; }
        public string TotalISRRetencion { get; set; }
        public string TotalITBISPercepcion { get; set; }
        public string TotalISRPercepcion { get; set; }
    }

    /// <summary>
    /// The keys here differ from cTotales, for example MontoGravado1 against MontoGravadoI1 and
    /// MontoExentoOtraMoneda against MontoExento. Because property names are the JSON keys, each
    /// spelling has to stay as written.
    /// </summary>
    public class cOtraMoneda
    {
        public string TipoMoneda { get; set; }
        public string TipoCambio { get; set; }
        public string MontoGravadoTotal { get; set; }
        public string MontoGravado1 { get; set; }
        public string MontoGravado2 { get; set; }
        public string MontoGravado3 { get; set; }
        public string MontoExentoOtraMoneda { get; set; }
        public string ITBIS1 { get; set; }
        public string ITBIS2 { get; set; }
        public string ITBIS3 { get; set; }
        public string TotalITBIS { get; set; }
        public string TotalITBIS1 { get; set; }
        public string TotalITBIS2 { get; set; }
        public string TotalITBIS3 { get; set; }
        public string MontoTotal { get; set; }
    }

    public class cOtraMonedaDetalle
    {
        /// <summary>
        /// Unit price and line amount in the other currency, kept apart from the item's own
        /// PrecioUnitario and Monto.
        /// </summary>
        public string Precio { get; set; }
        public string Monto { get; set; }
    }

    public class cDetallesItem
    {
        /// <summary>
        /// The line number is a string, so its text is sent as set, with any padding the builder
        /// adds.
        /// </summary>
        public string NumeroLinea { get; set; }
        public object TablaCodigos { get; set; }
        public string IndicadorFacturacion { get; set; }
        public cRetencion Retencion { get; set; }
        public string Nombre { get; set; }
        public string IndicadorBienoServicio { get; set; }
        public string Descripcion { get; set; }
        public string Cantidad { get; set; }
        public string UnidadMedida { get; set; }
        public string CantidadReferencia { get; set; }
        public string UnidadReferencia { get; set; }
        public object TablaSubcantidad { get; set; }
        public string GradosAlcohol { get; set; }
        public string PrecioUnitarioReferencia { get; set; }
        public string FechaElaboracion { get; set; }
        public string FechaVencimiento { get; set; }
        public object Mineria { get; set; }
        public string PrecioUnitario { get; set; }
        public string DescuentoMonto { get; set; }
        /// <summary>
        /// Typed list, unlike TablaSubRecargo and TablaImpuestoAdicional, which are object and take
        /// any structure.
        /// </summary>
        public List<cTablaSubDescuento> TablaSubDescuento { get; set; }
        public string RecargoMonto { get; set; }
        public object TablaSubRecargo { get; set; }
        public object TablaImpuestoAdicional { get; set; }
        public cOtraMonedaDetalle OtraMonedaDetalle { get; set; }
        /// <summary>
        /// The line amount is serialized as the last key of the item object.
        /// </summary>
        public string Monto { get; set; }
    }
}
