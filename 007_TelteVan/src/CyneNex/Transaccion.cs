/*
 * Builds a cTransaccion request from one ERP transaction. CtrTransaccion loads the issuer
 * configuration and derives the document type code from the start of NumeroD. It then fills the
 * electronic document's header, item lines, discounts and reference through private builders.
 * These builders read two static fields, oConfig and tipoComprobante, which CtrTransaccion assigns
 * first; the fields keep their values between calls, and each call overwrites them. The type code
 * decides which optional fields are nulled or filled with zero retentions, and a foreign-currency
 * block is added when the exchange factor is above 1 and a currency code is present.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using TelteVan.DGII;
using TelteVan.eCF;

namespace TelteVan.CyneNex
{
    public class Transaccion
    {
        /// <summary>
        /// Document type code of the transaction being built. CtrTransaccion sets it, and the
        /// builders compare it with "1", "13", "16", "43" and "47"; it keeps the previous call's
        /// value until the next CtrTransaccion.
        /// </summary>
        static string tipoComprobante;
        /// <summary>
        /// Issuer configuration loaded per call. getEmisor and getIdentificacionDocumento read it,
        /// so they only work after CtrTransaccion has assigned it.
        /// </summary>
        private static RegConfig oConfig;

        /// <summary>
        /// Both static fields must be assigned before the object initializer below runs, because
        /// the header builders called inside it read them.
        /// </summary>
        public static cTransaccion CtrTransaccion(cCydeTra oTF, string sToken)
        {
            oConfig = RegConfig.getDocumentoFEACteValues(oTF);
            cTransERP TransERP = oTF.oTransERP;
            cTransaccion jsonTransacc = new()
            {
                Token = sToken
            };

            // Takes the three-character prefix of NumeroD returned by stLeft and strips the
            // TipodeIdentificacion.ECF marker from it, leaving the type code used by every type
            // check in this class.
            tipoComprobante = TransERP.NumeroD.stLeft(3).Replace(TipodeIdentificacion.ECF, "");
           
            // Initializer members run in written order, so identification, issuer, buyer and
            // totals are built before the items. OtraMoneda stays null here and is filled later,
            // because it needs the finished Totales.
            cDocumentoElectronico oDocumentoElectronico = new cDocumentoElectronico
            {
                Encabezado = new cEncabezado()
                {
                    IdentificacionDocumento = getIdentificacionDocumento(oTF),
                    Emisor = getEmisor(oTF),
                    Comprador = getComprador(TransERP),
                    InformacionesAdicionales = null,
                    Transporte = null,
                    Totales = getTotales(TransERP),
                    OtraMoneda = null
                },
                DetallesItems = getDetallesItem(TransERP),
                DescuentosORecargos = getDescuentosORecargos(TransERP),
                InformacionReferencia = getInformacionReferencia(TransERP),

            };


            // Only non-blank notes produce an observation, and the list then holds exactly one
            // entry with the full note text.
            if (TransERP.NotasCompleta.Trim().Length > 0)
            {
                oDocumentoElectronico.Observaciones = new List<cObservacione>
                {
                 new()
                    {
                        Valor = TipodeIdentificacion.ECF,
                        Campo = TransERP.NotasCompleta
                 }
                };
            }



            // A Factor of 1 or less, or an empty currency code, leaves the document in local
            // currency only. getDetallesItem repeats the same test for each item.
            if (TransERP.Factor > 1 && TransERP.Moneda.Length > 0)
            {
                oDocumentoElectronico.Encabezado.OtraMoneda = getOtraMoneda(oDocumentoElectronico.Encabezado.Totales, TransERP);
            }


            jsonTransacc.DocumentoElectronico = oDocumentoElectronico;


            return jsonTransacc;
        }

        /// <summary>
        /// Returns null unless a referenced document with a non-empty number is attached. The
        /// modified NCF goes through the same getAjustarNCF adjustment as the document's own NCF,
        /// and both codes are fixed at "1".
        /// </summary>
        private static cInformacionReferencia getInformacionReferencia(cTransERP oTransERP)
        {

            if (oTransERP.oReferencia != null && oTransERP.oReferencia.NumeroD.Length > 0)
            {
                return new cInformacionReferencia
                {
                    NCFModificado = DGII.Datos.getAjustarNCF(oTransERP.oReferencia?.NumeroD),
                    FechaNCFModificado = $"{oTransERP.oReferencia.Fecha:dd-MM-yyyy}",
                    CodigoModificacion = "1",
                    RazonModificacion = "1",
                };
            }
            else
                return null;
        }

        /// <summary>
        /// Converts each string total to the foreign currency by dividing by Factor. The ITBIS1 to
        /// ITBIS3 values are copied without division, and a total that was null stays null.
        /// </summary>
        private static cOtraMoneda getOtraMoneda(cTotales totales, cTransERP TransERP)
        {
            return new cOtraMoneda
            {
                TipoMoneda = TransERP.Moneda,
                TipoCambio = TransERP.Factor.stDO(),
                MontoGravadoTotal = getMontoOtraMoneda(totales.MontoGravadoTotal, TransERP.Factor),
                MontoGravado1 = getMontoOtraMoneda(totales.MontoGravadoI1, TransERP.Factor),
                MontoGravado2 = getMontoOtraMoneda(totales.MontoGravadoI2, TransERP.Factor),
                MontoGravado3 = getMontoOtraMoneda(totales.MontoGravadoI3, TransERP.Factor),
                MontoExentoOtraMoneda = getMontoOtraMoneda(totales.MontoExento, TransERP.Factor),
                ITBIS1 = totales.ITBIS1,
                ITBIS2 = totales.ITBIS2,
                ITBIS3 = totales.ITBIS3,
                TotalITBIS1 = getMontoOtraMoneda(totales.TotalITBIS1, TransERP.Factor),
                TotalITBIS2 = getMontoOtraMoneda(totales.TotalITBIS2, TransERP.Factor),
                TotalITBIS3 = getMontoOtraMoneda(totales.TotalITBIS3, TransERP.Factor),
                TotalITBIS = getMontoOtraMoneda(totales.TotalITBIS, TransERP.Factor),
                MontoTotal = getMontoOtraMoneda(totales.MontoTotal, TransERP.Factor),
            };
        }

        /// <summary>
        /// Returns null when the text does not parse, which includes a null total, or when Factor
        /// is not above 1. Otherwise it returns the amount divided by Factor; for example, "1180"
        /// with Factor 59 gives 20 before stDO formatting.
        /// </summary>
        private static string getMontoOtraMoneda(string MontoXX, decimal Factor)
        {

            if (decimal.TryParse(MontoXX, out decimal Monto))
            {
                if (Factor > 1)
                    return (Monto / Factor).stDO();
            }
            return null;
        }

        /// <summary>
        /// Produces at most one global discount line, numbered "1", carrying the transaction's
        /// Descuentos amount. An empty list is returned as null instead.
        /// </summary>
        private static List<cDescuentosORecargos> getDescuentosORecargos(cTransERP oTransERP)
        {
            List<cDescuentosORecargos> lstDescuentosORecargos = new List<cDescuentosORecargos>();

            if (oTransERP.Descuentos > 0)
            {
                lstDescuentosORecargos.Add(
                    new cDescuentosORecargos
                    {
                        NumeroLinea = "1",
                        TipoAjuste = "D",
                        Descripcion = "DESCUENTO GENERAL",
                        TipoValor = "$",
                        Valor = null,
                        Monto = oTransERP.Descuentos.stDO(),
                        IndicadorFacturacion = "4"
                    }
                );
            }

            return lstDescuentosORecargos.Any() ? lstDescuentosORecargos : null;
        }

        /// <summary>
        /// Builds one detail per ERP item, in list order. Unlike the discounts builder, it returns
        /// an empty list, not null, when there are no items.
        /// </summary>
        private static List<cDetallesItem> getDetallesItem(cTransERP oTransERP)
        {
            List<cDetallesItem> lstDetallesItem = new List<cDetallesItem>();

            foreach (var item in oTransERP.lItemsTrans)
            {

                string sIndicadorFacturacion = Datos.getIndicadorFacturacion(item.CodTaxs);

                // Descriptions longer than 80 characters are split: the first 80 go to Nombre and
                // the rest to Descripcion. For example, 100 characters give an 80-character name
                // and a 20-character description, while 80 or fewer leave Descripcion null.
                string sNombre = item.DescripCompleta.Length <= 80 ? item.DescripCompleta : item.DescripCompleta.Substring(0, 80);
                string descripcion = item.DescripCompleta.Length > 80 ? item.DescripCompleta.Substring(80) : null;
                cDetallesItem oItem =
                    new()
                    {
                        NumeroLinea = item.NroLinea.ToString(),
                        TablaCodigos = null,
                        IndicadorFacturacion = sIndicadorFacturacion,
                        Retencion = null,

                        Nombre = sNombre,
                        IndicadorBienoServicio = item.EsServ == 0 ? "1" : "2",
                        Descripcion = descripcion,
                        Cantidad = item.Cantidad.stDO(),
                        UnidadMedida = "1",
                        CantidadReferencia = null,
                        UnidadReferencia = null,
                        TablaSubcantidad = null,
                        GradosAlcohol = null,
                        PrecioUnitarioReferencia = null,
                        FechaElaboracion = null,
                        FechaVencimiento = null,
                        Mineria = null,
                        PrecioUnitario = item.Precio.stDO(),
                        DescuentoMonto = null,
                        TablaSubDescuento = null,
                        RecargoMonto = null,
                        TablaSubRecargo = null,
                        TablaImpuestoAdicional = null,
                        OtraMonedaDetalle = null,
                        Monto = item.TotalItem.stDO()
                    };
                // The absolute value is used, so an item discount stored as negative is still
                // reported as a positive amount. Zero leaves both discount fields null.
                var descuento = Math.Abs(item.Descuento);

                if (descuento > 0)
                {
                    oItem.DescuentoMonto = descuento.stDO();
                    oItem.TablaSubDescuento = new List<cTablaSubDescuento>
                    {
                       new()
                       {
                           Monto = descuento.stDO(),
                           Tipo = "$",
                       }
                    };
                }

                // Per-item foreign amounts divide the local total and unit price by Factor,
                // matching the header conversion in getOtraMoneda.
                if (oTransERP.Factor > 1 && oTransERP.Moneda.Length > 0)
                {
                    oItem.OtraMonedaDetalle = new cOtraMonedaDetalle
                    {
                        Monto = (item.TotalItem / oTransERP.Factor).stDO(),
                        Precio = (item.Precio / oTransERP.Factor).stDO(),
                    };
                }
                // Type "13" items carry a retention block with IndicadorAgente "1" and zero ITBIS
                // and ISR amounts. This pairs with the zero retention totals set in getTotales.
                if (tipoComprobante == "13")
                {
                    oItem.Retencion = new cRetencion
                    {
                        IndicadorAgente = "1",
                        MontoITBIS = decimal.Zero.stDO(),
                        MontoISR = decimal.Zero.stDO()
                    };

                }


                lstDetallesItem.Add(oItem);
            }

            return lstDetallesItem;
        }

        private static cTotales getTotales(cTransERP oTransERP)
        {
            // Only the first tax entry of each TipoIVA 1, 2 and 3 is used. Later entries of the
            // same type, and entries of any other type, are ignored.
            var _tax1 = oTransERP.lTAXES.FirstOrDefault(t => t.TipoIVA == 1);
            var _tax2 = oTransERP.lTAXES.FirstOrDefault(t => t.TipoIVA == 2);
            var _tax3 = oTransERP.lTAXES.FirstOrDefault(t => t.TipoIVA == 3);
            // A missing tax type counts as 0 in the sum; for example, type 1 with 180 and type 3
            // with 0 give 180.
            decimal totalTaxes = (_tax1?.Monto ?? 0) + (_tax2?.Monto ?? 0) + (_tax3?.Monto ?? 0);


            string MontoRetenidoITBIS = null;
            string MontoISRRetenido = null;
            // Type "13" reports zero ITBIS and ISR retention totals, while every other type leaves
            // them null.
            if (tipoComprobante == "13")
            {
                MontoRetenidoITBIS = decimal.Zero.stDO();
                MontoISRRetenido = decimal.Zero.stDO();
            }

            // TotalITBIS is sent when the sum is non-zero or a type-3 entry exists. So a document
            // whose only tax is a zero-amount type 3 still reports a total of 0, while one with no
            // taxes reports none. Zero taxable and zero exempt totals are likewise sent as null.
            return new cTotales
            {
                MontoGravadoTotal = oTransERP.TGravable != 0 ? oTransERP.TGravable.stDO() : null,
                MontoGravadoI1 = _tax1?.TGravable.stDO(),
                MontoGravadoI2 = _tax2?.TGravable.stDO(),
                MontoGravadoI3 = _tax3?.TGravable.stDO(),
                MontoExento = oTransERP.TExento != 0 ? oTransERP.TExento.stDO() : null,
                ITBIS1 = _tax1?.MtoTax.ToString("0.00"),
                ITBIS2 = _tax2?.MtoTax.ToString("0.00"),
                ITBIS3 = _tax3?.MtoTax.ToString("0.00"),
                TotalITBIS1 = _tax1?.Monto.stDO(),
                TotalITBIS2 = _tax2?.Monto.stDO(),
                TotalITBIS3 = _tax3?.Monto.stDO(),
                TotalITBIS = totalTaxes != 0 || _tax3 is not null ? totalTaxes.stDO() : null,
                MontoImpuestoAdicional = null,
                ImpuestosAdicionales = null,
                MontoTotal = oTransERP.MtoTotal.stDO(),
                MontoNoFacturable = null,
                MontoPeriodo = null,
                SaldoAnterior = null,
                MontoAvancePago = null,
                ValorPagar = null,
                TotalITBISRetenido = MontoRetenidoITBIS,
                TotalISRRetencion = MontoISRRetenido,
                TotalITBISPercepcion = null,
                TotalISRPercepcion = null,
            };
        }

        private static cComprador getComprador(cTransERP oTransERP)
        {
            // ID3 supplies the buyer's identifier and is trimmed before the numeric and length
            // checks below.
            string rnc = oTransERP.oClient.ID3.Trim();

            string ClienteRNCExtranjero = null;

            // Delivery, purchase-order and order dates default to the current local date, not the
            // transaction date.
            string sFechaEntrega = $"{DateTime.Now:dd-MM-yyyy}";
            string sFechaOrdenCompra = $"{DateTime.Now:dd-MM-yyyy}";
            string sFechaOrden = $"{DateTime.Now:dd-MM-yyyy}";

            // Type "13" sends none of these three dates.
            if (tipoComprobante == "13")
            {
                sFechaEntrega = null;
                sFechaOrdenCompra = null;
                sFechaOrden = null;

            }

            // Type "16" has no buyer section at all. This return comes after the date setup, so
            // those values are simply discarded.
            if (tipoComprobante == "16")
            {
                return null;
            }



            // The identifier counts as a local RNC only when it parses as a long and is 9 to 11
            // characters long. Otherwise it moves to IdentificacionExtranjero with every "R"
            // removed; for example, "R1234" becomes "1234", and an empty ID3 becomes an empty
            // foreign id with RNC null.
            if (!long.TryParse(rnc, out _) || rnc.Length < 9 || rnc.Length > 11)
            {
                ClienteRNCExtranjero = rnc.Replace("R", "");
                rnc = null;
            }

            // EnvioMail is "1" only when the client has a non-empty email. Municipio, Provincia
            // and Pais are fixed values, not taken from the client.
            return new cComprador
            {
                RNC = rnc,
                IdentificacionExtranjero = ClienteRNCExtranjero,
                RazonSocial = oTransERP.Descrip,
                Correo = oTransERP.oClient.Email,
                EnvioMail = oTransERP.oClient.Email.Length > 0 ? "1" : "0",
                Direccion = oTransERP.oClient.DirecCompleta,
                Municipio = "090901",
                Provincia = "090000",
                Pais = "DO",
                FechaEntrega = sFechaEntrega,
                FechaOrdenCompra = sFechaOrdenCompra,
                ContactoEntrega = null,
                DireccionEntrega = null,
                TelefonoAdicional = null,
                FechaOrden = sFechaOrden,
                NumeroOrden =
                oTransERP.OrdenC,
                CodigoInterno = oTransERP.oClient.CodClie,
                ResponsablePago = null,
                InformacionAdicional = null
            };
        }

        /// <summary>
        /// Issuer data comes from the oConfig loaded in CtrTransaccion, plus the transaction's
        /// vendor code, its NumeroD as the internal invoice number, and FechaE formatted
        /// dd-MM-yyyy.
        /// </summary>
        private static cEmisor getEmisor(cCydeTra cTF)
        {
            cTransERP oTransERP = cTF.oTransERP;

            cEmisor oEmisor = new()
            {
                RNC = oConfig.RNC,
                RazonSocial = oConfig.RazonSocial,
                NombreComercial = null,
                Direccion = oConfig.Direccion,
                Sucursal = oConfig.Sucursal,
                Provincia = oConfig.Provincia,
                Municipio = oConfig.Municipio,
                TablaTelefono = oConfig.TablaTelefono,
                Correo = oConfig.Correo,
                WebSite = "",
                ActividadEconomica = null,
                CodigoVendedor = oTransERP.CodVend,
                NumeroFacturaInterna = oTransERP.NumeroD,
                NumeroPedidoInterno = null,
                ZonaVenta = null,
                RutaVenta = null,
                InformacionAdicional = null,
                FechaEmision = $"{oTransERP.FechaE:dd-MM-yyyy}"
            };

            return oEmisor;
        }

        /// <summary>
        /// Starts from defaults with a single payment form "1" covering MtoTotal. The credit-note
        /// rule and the type rules below then null out fields, and none of them restores a value
        /// another has cleared.
        /// </summary>
        private static cIdentificacionDocumento getIdentificacionDocumento(cCydeTra cTF)
        {
            cTransERP oTransERP = cTF.oTransERP;

            // The sequence expiry depends on both the configured Vencimiento and the type code,
            // and Datos resolves it.
            string fechaVencimientoSecuencia = Datos.getFechaVencimientoSecuencia(oConfig.Vencimiento, tipoComprobante);
            string ncf = Datos.getAjustarNCF(oTransERP.NumeroD);

            List<cTablaFormasPago> TablaFormasPago = new()
            {
                new() { Forma = "1", Monto = oTransERP.MtoTotal.stDO() }
            };
            string IndicadorNotaCredito = null;
            // For credit notes, the indicator is "0" when the referenced document is at most 30
            // days old at the current time and "1" after that, and the payment table is dropped.
            // oReferencia must be set here, or this line throws.
            if (oTransERP.TipoFac == "NotaCredito")
            {
                IndicadorNotaCredito = (DateTime.Now - oTransERP.oReferencia.Fecha).TotalDays <= 30 ? "0" : "1";
                TablaFormasPago = null;
            }
            string IndicadorEnvioDiferido = null;
            string IndicadorMontoGravado = "1";
            string TipoIngresos = "01";
            string TipoPago = "1";



            // Each block below matches one type code, and since tipoComprobante holds a single
            // value, at most one applies. Type "13" keeps IndicadorMontoGravado and TipoPago but
            // drops TipoIngresos.
            if (tipoComprobante == "13")
            {
                IndicadorEnvioDiferido = null;
                TipoIngresos = null;
            }

            // Type "16" clears the gravado indicator, income type, payment type and the payment
            // table.
            if (tipoComprobante == "16")
            {
                IndicadorMontoGravado = null;
                TipoIngresos = null;
                TipoPago = null;
                TablaFormasPago = null;
            }

            // Types "43" and "47" keep TipoIngresos and TipoPago but send no gravado indicator and
            // no payment table.
            if (tipoComprobante == "43" || tipoComprobante == "47")
            {
                IndicadorMontoGravado = null;
                TablaFormasPago = null;
            }

            // Type "1" keeps the payment table but drops the gravado indicator, income type and
            // payment type.
            if (tipoComprobante == "1")
            {
                IndicadorMontoGravado = null;
                TipoIngresos = null;
                TipoPago = null;
            }

            cIdentificacionDocumento oIdentificacionDocumento = new()
            {
                TipoDocumento = tipoComprobante,
                NCF = ncf,
                FechaVencimientoSecuencia = fechaVencimientoSecuencia,
                IndicadorEnvioDiferido = IndicadorEnvioDiferido,
                IndicadorMontoGravado = IndicadorMontoGravado,
                IndicadorNotaCredito = IndicadorNotaCredito,
                TipoIngresos = TipoIngresos,
                TipoPago = TipoPago,
                FechaLimitePago = null,
                TerminoPago = null,
                TablaFormasPago = TablaFormasPago,
                TipoCuentaPago = null,
                NumeroCuentaPago = null,
                BancoPago = null,
                FechaDesde = null,
                FechaHasta = null,
            };
            return oIdentificacionDocumento;
        }
    }
}
