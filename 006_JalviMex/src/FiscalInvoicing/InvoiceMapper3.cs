/*
 * Builds a FacturaGeneral payload from the cTransERP document held by a cCydeTra, using only
 * values read from that document, fixed codes and the local clock. BuildInvoice is the public
 * entry point: it fills the header fields, then calls the static helpers for the client, line
 * details, payment means, notes, charges and discounts, document-level tax detail and tax totals.
 * After that it applies overrides for note documents and client type. Each helper only reads Doc
 * and returns new objects, so the helpers can run in any order. Payment grouping is delegated to
 * InvoiceMapper.GroupPaymentMeans.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using CydeTra.Service;
using RestSharp;
using Newtonsoft.Json;

using JalviMex.BRANEVIOColVPEmision;

namespace FiscalInvoicing
{
    internal class InvoiceMapper3
    {
        /// <summary>
        /// The order of steps matters: defaults are set first, and later blocks overwrite them. The
        /// credit-note branch replaces tipoDocumento, tipoOperacion and the period dates, and the
        /// TipoCli check runs last, so its zero base wins over the value set from TGravable.
        /// </summary>
        public static FacturaGeneral BuildInvoice(cCydeTra vCydeTra)
        {
            cTransERP Doc = vCydeTra.oTransERP;

            var totalImpuestos = Doc.lTAXES.Sum(c => c.TGravable);

            FacturaGeneral vDocumentoVP = new FacturaGeneral();
            // Strips the correlative prefix text from the document number. For example, NumeroD
            // "ABC123" with ValueStr "ABC" gives "123". Replace removes every occurrence of
            // ValueStr, not only a leading one.
            vDocumentoVP.consecutivoDocumento = Doc.NumeroD.Replace(Doc.oCorrelativos.ValueStr, "");
            vDocumentoVP.anticipos = null;
            vDocumentoVP.autorizado = null;
            vDocumentoVP.cantidadDecimales = "2";
            vDocumentoVP.cargosDescuentos = null;
            vDocumentoVP.cliente = GetCliente(Doc);
            vDocumentoVP.condicionPago = null;
            vDocumentoVP.detalleDeFactura = GetDetalleFactura(Doc);
            // The issue date comes from the local clock at build time, not from any date stored on
            // the document.
            vDocumentoVP.fechaEmision = DateTime.Now.ToString("yyyy-MM-dd");
            vDocumentoVP.mediosDePago = GetMediosDePago(Doc);
            vDocumentoVP.moneda = "COP";
            // Combines the correlative prefix and its Desde value, so ValueStr "ABC" with Desde 1
            // gives "ABC-1". A "**ND**" note later overwrites this value.
            vDocumentoVP.rangoNumeracion = $"{Doc.oCorrelativos.ValueStr}-{Doc.oCorrelativos.Desde}";
            vDocumentoVP.redondeoAplicado = "0";
            vDocumentoVP.tipoDocumento = "01";
            vDocumentoVP.tipoOperacion = "10";
            vDocumentoVP.totalDescuentos = Doc.Descuentos.stDO();
            // Freight (Fletes) is reported as the total of applied charges, matching the charge
            // entry that GetCargosDescuentosFlete adds when Fletes is positive.
            vDocumentoVP.totalCargosAplicados = Doc.Fletes.stDO();
            vDocumentoVP.totalMonto = Doc.MtoTotal.stDO();
            vDocumentoVP.totalProductos = Doc.lItemsTrans.Count.ToString();
            vDocumentoVP.totalBaseImponible = Doc.TGravable.stDO();
            // The gross amount with tax is the item subtotal plus the document tax amount. For
            // example, MontoItems 1000 and MontoImp 190 give 1190.
            vDocumentoVP.totalBrutoConImpuesto = (Doc.MontoItems + Doc.MontoImp).stDO();
            vDocumentoVP.totalSinImpuestos = Doc.MontoItems.stDO();
            vDocumentoVP.informacionAdicional = GetInformacionAdicional(Doc);

            FacturaGeneral vFactura = vDocumentoVP;

            vFactura.cargosDescuentos = GetCargosDescuentos(Doc);
            // Always sends exactly one purchase-order entry, even when OrdenC is empty.
            vFactura.ordenDeCompra = new List<OrdenDeCompra>()
            {
                new OrdenDeCompra()
                {
                     numeroOrden = Doc.OrdenC
                }
            }.ToArray();

            // Document-level tax detail is built from Doc.lTAXES plus the IVA-retention and
            // CancelI entries. Tax totals come from the separate aggregation in GetTotalImpuestos.
            vFactura.impuestosGenerales = GetDetalleImpuestos(Doc);
            vFactura.impuestosTotales = GetTotalImpuestos(Doc);

            if (Doc.TipoFac == "04") //Nota Credito
            {
                vFactura.tipoDocumento = "91";
                vFactura.tipoOperacion = "20";
                vFactura.fechaInicioPeriodoFacturacion = DateTime.Now.ToString("yyyy-MM-dd");
                // Last day of the current month: take the first of this month, add one month, then
                // subtract one day. On March 15 this gives March 1, then April 1, then "…-03-31".
                vFactura.fechaFinPeriodoFacturacion = new DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd"); 

                // When the referenced document has a HaciendaRespuesta value, the note uses
                // operation "23", carries the two reference entries, and drops the billing-period
                // dates set just above.
                if (Doc.oReferencia.HaciendaRespuesta.Length > 0)
                {
                    vFactura.tipoOperacion = "23";
                    vFactura.documentosReferenciados = GetDocumentoReferenciado(Doc).ToArray();
                    vFactura.fechaInicioPeriodoFacturacion = null;
                    vFactura.fechaFinPeriodoFacturacion = null;
                }

                // The "**ND**" marker in Notas10 turns the note into tipoDocumento "92" with a
                // fixed numbering range. The same marker also changes the status and description
                // of the references in GetDocumentoReferenciado.
                if (Doc.Notas10 == "**ND**")
                {
                    vFactura.tipoDocumento = "92";
                    vFactura.rangoNumeracion = "BOUM1";
                }
            }

            //-------- IDENTIFICACIÓN TIPO 4 -------------
            if (Doc.oClient.TipoCli == 3)
                vFactura.totalBaseImponible = "0";

            // The returned object is the same instance that was filled at the top, because
            // vFactura is only a second name for vDocumentoVP.
            return vFactura;
        }

        /// <summary>
        /// Always returns exactly two entries for the same referenced document, with codigoInterno
        /// 4 and 5. Entry 4 carries only the description. Entry 5 carries the date, tipoCUFE "01",
        /// and validity start and end, all set to the reference date.
        /// </summary>
        static List<DocumentoReferenciado> GetDocumentoReferenciado(cTransERP Doc)
        {
            List<DocumentoReferenciado> lDocsRef = new List<DocumentoReferenciado>();

            List<int> codigosInternos = new List<int>() { 4, 5 };

            // Default status "1" with the adjustment description. The "**ND**" branch below
            // switches both to the debit-note wording with status "0".
            var tipoEstatus = "1";
            var DescripNDEstatus = "Factura Electrónica electrónica de Venta No autorizada por la DIAN - No acepta efectos tributarios - Ajuste Valor"
                + " - Documento Referenciado: " + Doc.oReferencia.NumeroD;

            if (Doc.Notas10 == "**ND**")
            {
                tipoEstatus = "0";
                DescripNDEstatus = "Factura Electrónica electrónica de Venta autorizada por la DIAN - tiene efectos tributarios - Nota Débito"
                + "Documento Referenciado: " + Doc.oReferencia.NumeroD;
            }

            foreach (var codInterno in codigosInternos)
            {
                DocumentoReferenciado DocRef = new DocumentoReferenciado
                {
                    codigoEstatusDocumento = tipoEstatus,
                    codigoInterno = codInterno.ToString(),
                    cufeDocReferenciado = Doc.oReferencia.HaciendaRespuesta,
                    descripcion = codInterno == 4 ? new string[] { DescripNDEstatus } : null,
                    fecha = codInterno == 5 ? Doc.oReferencia.Fecha.ToString("yyyy-MM-dd") : null,
                    numeroDocumento = Doc.oReferencia.NumeroD,
                    tipoCUFE = codInterno == 5 ? "01" : null,
                    fechaInicioValidez = codInterno == 5 ? Doc.oReferencia.Fecha.ToString("yyyy-MM-dd") : null,
                    fechaFinValidez = codInterno == 5 ? Doc.oReferencia.Fecha.ToString("yyyy-MM-dd") : null
                };

                lDocsRef.Add(DocRef);
            }


            return lDocsRef;
        }

        /// <summary>
        /// Builds one charge entry (indicador "true") for freight against the item subtotal. For
        /// example, Fletes 50 and MontoItems 1000 give porcentaje 5. A zero MontoItems throws a
        /// DivideByZeroException on decimal division. GetCargosDescuentos calls this only when
        /// Fletes is positive.
        /// </summary>
        static CargosDescuentos GetCargosDescuentosFlete(cTransERP Doc)
        {
            CargosDescuentos vDctoFlete = new CargosDescuentos
            {
                codigo = "03",
                descripcion = "Servicios",
                indicador = "true",
                monto = Doc.Fletes.stDO(),
                montoBase = Doc.MontoItems.stDO(),
                porcentaje = (Doc.Fletes * 100 / Doc.MontoItems).stDO(),
                secuencia = "0",
            };

            return vDctoFlete;

        }

        /// <summary>
        /// Produces one entry per document tax in Doc.lTAXES, followed by optional IVA-retention
        /// and CancelI entries, all sorted by tax code. Each entry starts with the tax's base and
        /// rate, and the CodTaxs switch then sets the code and clears fields for some groups.
        /// </summary>
        static FacturaImpuestos[] GetDetalleImpuestos(cTransERP Doc)
        {
            List<FacturaImpuestos> lTax = new List<FacturaImpuestos>();

            foreach (var vTax in Doc.lTAXES)
            {
                var codigoTotalImp = "01";
                decimal baseImponibleTotalImp = vTax.TGravable;
                decimal porcentajeTotalImp = vTax.MtoTax;
                decimal unidadMedidaTributo = 0;
                decimal valorTributoUnidad = 0;
                var unidadMedida = "93";

                // Source codes are grouped into a reported code. IVA codes 01 to 03 and the APC
                // codes send a zero base and percentage. Any code not listed falls to the default
                // branch.
                switch (vTax.CodTaxs)
                {
                    case "01": //IVA
                    case "02": //IVA
                    case "03": //IVA
                        codigoTotalImp = "01";
                        baseImponibleTotalImp = 0;
                        porcentajeTotalImp = 0;
                        break;

                    case "04": //INC
                    case "05": //INC
                        codigoTotalImp = "04";
                        break;

                    case "06": //RTE
                    case "35": //RTE
                        codigoTotalImp = "06";
                        break;

                    case "20": //APC
                    case "18": //APC
                        codigoTotalImp = "20";
                        baseImponibleTotalImp = 0;
                        porcentajeTotalImp = 0;
                        // Derives the tributary unit count from amount and rate. For example,
                        // Monto 300 with MtoTasa 150 gives 200 units, and valorTributoUnidad is
                        // 150. A zero MtoTasa throws on decimal division.
                        unidadMedidaTributo = vTax.Monto * 100 / vTax.MtoTasa;
                        valorTributoUnidad = vTax.MtoTasa;
                        break;

                    case "07": //RFT
                    case "36": //RFT
                        codigoTotalImp = "07";
                        break;

                    default:

                        // Codes whose stLeft(2) value is "TS" are reported as "TS". Every other
                        // unlisted code is reported as "01".
                        if (vTax.CodTaxs.stLeft(2) == "TS")
                            codigoTotalImp = "TS";
                        else
                            codigoTotalImp = "01";
                        break;
                }

                // Applies to non-percentage taxes (EsPorct 0), except APC, which already has its
                // own unit values. These are sent with unit "94", and both per-unit fields are set
                // to MtoTax. The base and percentage keep whatever the switch left.
                if (vTax.EsPorct == 0 & codigoTotalImp != "20")
                {
                    unidadMedida = "94";
                    unidadMedidaTributo = vTax.MtoTax;
                    valorTributoUnidad = vTax.MtoTax;
                }

                FacturaImpuestos vFacturaImpuestos = new FacturaImpuestos
                {
                    baseImponibleTOTALImp = baseImponibleTotalImp.stDO(),
                    codigoTOTALImp = codigoTotalImp,
                    porcentajeTOTALImp = porcentajeTotalImp.stDO(),
                    unidadMedida = unidadMedida,
                    valorTOTALImp = vTax.Monto.stDO(),
                    valorTributoUnidad = valorTributoUnidad.stDO(),
                    unidadMedidaTributo = unidadMedidaTributo.stDO()
                };
                lTax.Add(vFacturaImpuestos);
            }

            // IVA retention becomes a code "05" entry with base MontoImp. Its percentage is
            // rounded to a whole number: RetenIVA 15 on MontoImp 100 gives 15. Math.Round uses
            // banker's rounding by default, so 12.5 becomes 12. A positive RetenIVA with zero
            // MontoImp throws.
            if (Doc.RetenIVA > 0)
            {
                FacturaImpuestos vFacturaImpuestos = new FacturaImpuestos
                {
                    baseImponibleTOTALImp = Doc.MontoImp.stDO(),
                    codigoTOTALImp = "05",
                    porcentajeTOTALImp = Math.Round(Doc.RetenIVA * 100 / Doc.MontoImp, 0).stDO(),
                    unidadMedida = "94",
                    valorTOTALImp = Doc.RetenIVA.stDO()
                };
                lTax.Add(vFacturaImpuestos);
            }

            // A positive CancelI yields code "30" entries: one per retention when lRetenciones has
            // items, otherwise a single entry built from CancelI alone.
            if (Doc.CancelI > 0)
            {
                if (Doc.lRetenciones.Count > 0)
                {
                    foreach (var vReten in Doc.lRetenciones)
                    {
                        FacturaImpuestos vFacturaImpuestos = new FacturaImpuestos
                        {
                            baseImponibleTOTALImp = vReten.BaseReten.stDO(),
                            codigoTOTALImp = "30",
                            porcentajeTOTALImp = vReten.Porcentaje.stDO(),
                            unidadMedida = "94",
                            valorTOTALImp = vReten.Monto.stDO()
                        };
                        lTax.Add(vFacturaImpuestos);
                    }
                }
                else
                {
                    // With no retention details, a 50% rate is assumed and the base is derived as
                    // half the amount. For example, CancelI 80 gives base 40 and value 80.
                    FacturaImpuestos vFacturaImpuestos = new FacturaImpuestos
                    {
                        baseImponibleTOTALImp = (Doc.CancelI / 2).stDO(),
                        codigoTOTALImp = "30",
                        porcentajeTOTALImp = "50",
                        unidadMedida = "94",
                        valorTOTALImp = Doc.CancelI.stDO()
                    };
                    lTax.Add(vFacturaImpuestos);
                }

            }

            // OrderBy is stable, so entries sharing a code keep their insertion order. The codes
            // are compared as strings with the default comparer.
            return lTax.OrderBy(x => x.codigoTOTALImp).ToArray();
        }

        /// <summary>
        /// Aggregates document taxes into totals per reported code. The per-category sums run only
        /// when TGravable or MontoImp is positive. IVA retention and CancelI are added afterwards
        /// regardless of that check.
        /// </summary>
        static ImpuestosTotales[] GetTotalImpuestos(cTransERP Doc)
        {
            List<ImpuestosTotales> lTax = new List<ImpuestosTotales>();

            if (Doc.TGravable > 0 | Doc.MontoImp > 0)
            {
                // Every non-exempt tax is summed under code "01" whatever its CodTaxs value. The
                // exempt taxes are then split by source code in the blocks below.
                decimal montoIVA = Doc.lTAXES.Where(x => x.TipoIVA != TaxType.Exentas).Sum(c => c.Monto);
                decimal baseIVA = Doc.lTAXES.Where(x => x.TipoIVA != TaxType.Exentas).Sum(c => c.TGravable);

                if (montoIVA > 0 | baseIVA > 0)
                {

                    ImpuestosTotales vImpuestoIVA = new ImpuestosTotales
                    {
                        codigoTOTALImp = "01",
                        montoTotal = montoIVA.stDO()
                    };
                    lTax.Add(vImpuestoIVA);
                }

                // An exempt "02" amount adds a second "01" entry rather than being merged into the
                // first, so the result can hold two "01" totals.
                decimal montoExento = Doc.lTAXES.Where(x => x.TipoIVA == TaxType.Exentas & x.CodTaxs == "02").Sum(c => c.Monto);
                if (montoExento > 0)
                {
                    ImpuestosTotales vImpuestoExento = new ImpuestosTotales
                    {
                        codigoTOTALImp = "01",
                        montoTotal = montoExento.stDO()
                    };
                    lTax.Add(vImpuestoExento);
                }

                // Among the exempt taxes, only the codes checked here produce totals: 02, 05, 35,
                // 20, 18, 07, 36, and any code whose stLeft(2) value is "TS". Other exempt codes
                // are not reported.
                decimal montoIC = Doc.lTAXES.Where(x => x.TipoIVA == TaxType.Exentas & x.CodTaxs == "05").Sum(c => c.Monto);
                if (montoIC > 0)
                {
                    ImpuestosTotales vImpuestosIC = new ImpuestosTotales
                    {
                        codigoTOTALImp = "04",
                        montoTotal = montoIC.stDO()
                    };
                    lTax.Add(vImpuestosIC);
                }

                decimal monto06 = Doc.lTAXES.Where(x => x.TipoIVA == TaxType.Exentas & x.CodTaxs == "35").Sum(c => c.Monto);
                if (monto06 > 0)
                {
                    ImpuestosTotales vImpuesto06 = new ImpuestosTotales
                    {
                        codigoTOTALImp = "06",
                        montoTotal = monto06.stDO()
                    };
                    lTax.Add(vImpuesto06);
                }

                var lImp = new List<string>() { "20", "18" };
                decimal monto20 = Doc.lTAXES.Where(x => x.TipoIVA == TaxType.Exentas & lImp.Contains(x.CodTaxs)).Sum(c => c.Monto);
                if (monto20 > 0)
                {
                    ImpuestosTotales vImpuesto20 = new ImpuestosTotales
                    {
                        codigoTOTALImp = "20",
                        montoTotal = monto20.stDO()
                    };
                    lTax.Add(vImpuesto20);
                }

                var lImp07 = new List<string>() { "07", "36" };
                decimal monto07 = Doc.lTAXES.Where(x => x.TipoIVA == TaxType.Exentas & lImp07.Contains(x.CodTaxs)).Sum(c => c.Monto);
                if (monto07 > 0)
                {
                    ImpuestosTotales vImpuesto07 = new ImpuestosTotales
                    {
                        codigoTOTALImp = "07",
                        montoTotal = monto07.stDO()
                    };
                    lTax.Add(vImpuesto07);
                }

                decimal montoTS = Doc.lTAXES.Where(x => x.TipoIVA == TaxType.Exentas & x.CodTaxs.stLeft(2) == "TS").Sum(c => c.Monto);
                if (montoTS > 0)
                {
                    ImpuestosTotales vImpuesto = new ImpuestosTotales
                    {
                        codigoTOTALImp = "TS",
                        montoTotal = montoTS.stDO()
                    };
                    lTax.Add(vImpuesto);
                }
            }

            if (Doc.RetenIVA > 0)
            {
                ImpuestosTotales vReteIVA = new ImpuestosTotales
                {
                    codigoTOTALImp = "05",
                    montoTotal = Doc.RetenIVA.stDO()
                };
                lTax.Add(vReteIVA);
            }

            // CancelI is reported as one "30" total even when GetDetalleImpuestos emitted several
            // per-retention "30" entries. The per-retention amounts are not summed here.
            if (Doc.CancelI > 0)
            {
                ImpuestosTotales vImpuestosIC = new ImpuestosTotales
                {
                    codigoTOTALImp = "30",
                    montoTotal = Doc.CancelI.stDO()
                };
                lTax.Add(vImpuestosIC);
            }

            return lTax.OrderBy(x => x.codigoTOTALImp).ToArray();
        }

        /// <summary>
        /// Always returns three strings, one per note group: Notas1 to 3, Notas4 to 6, and Notas7
        /// to 10. A group whose notes are all empty yields "". Trim drops only outer newlines, so
        /// Notas1 "A", Notas2 "", Notas3 "C" gives "A", a blank line, then "C". Notas10 is
        /// included, so a "**ND**" marker appears in the third group.
        /// </summary>
        static string[] GetInformacionAdicional(cTransERP Doc)
        {
            var n1 = "";
            var n2 = "";
            var n3 = "";

            if ((Doc.Notas1 + Doc.Notas2 + Doc.Notas3).Length > 0)
                n1 = (Doc.Notas1 + System.Environment.NewLine + Doc.Notas2 + System.Environment.NewLine + Doc.Notas3).Trim();

            if ((Doc.Notas4 + Doc.Notas5 + Doc.Notas6).Length > 0)
                n2 = (Doc.Notas4 + System.Environment.NewLine + Doc.Notas5 + System.Environment.NewLine + Doc.Notas6).Trim();

            if ((Doc.Notas7 + Doc.Notas8 + Doc.Notas9 + Doc.Notas10).Length > 0)
                n3 = (Doc.Notas7 + System.Environment.NewLine + Doc.Notas8 + System.Environment.NewLine + Doc.Notas9 + System.Environment.NewLine + Doc.Notas10).Trim();

            return new string[] { n1, n2, n3 };
        }

        static MediosDePago[] GetMediosDePago(cTransERP Doc)
        {
            // Payments are grouped against the issue and due dates by
            // InvoiceMapper.GroupPaymentMeans. Each group becomes one payment entry.
            var lPaymnets = InvoiceMapper.GroupPaymentMeans(Doc.lPaysAll, Doc.FechaE, Doc.FechaV);

            var lPagos = lPaymnets.Select(p => new MediosDePago()
            {
                medioPago = p.PaymentMeansCode,
                fechaDeVencimiento = p.PaymentDueDate?.ToString("yyyy-MM-dd"),
                metodoDePago = p.ID,
                numeroDias = p.DurationMeasure.ToString()

            }).ToList();


            return lPagos.ToArray();
        }

        /// <summary>
        /// Builds the document-level discount entry (indicador "false"). Its base is Doc.Monto, not
        /// the MontoItems used for freight. The percentage is taken as stored in DescuentosPorc,
        /// not recomputed.
        /// </summary>
        static CargosDescuentos GetCargosDescuentosDocDescuento(cTransERP Doc)
        {
            CargosDescuentos vDctoFlete = new CargosDescuentos
            {
                codigo = "00",
                descripcion = "Multa aplicada",
                indicador = "false",
                monto = Doc.Descuentos.stDO(),
                montoBase = Doc.Monto.stDO(),
                porcentaje = Doc.DescuentosPorc.stDO(),
                secuencia = "0",
            };

            return vDctoFlete;

        }

        /// <summary>
        /// The discount entry, when Descuentos is positive, always comes before the freight entry.
        /// With neither amount positive, an empty array is returned.
        /// </summary>
        static CargosDescuentos[] GetCargosDescuentos(cTransERP Doc)
        {
            List<CargosDescuentos> lDsctos = new List<CargosDescuentos>();

            if (Doc.Descuentos > 0)
                lDsctos.Add(GetCargosDescuentosDocDescuento(Doc));

            if (Doc.Fletes > 0)
                lDsctos.Add(GetCargosDescuentosFlete(Doc));

            return lDsctos.ToArray();
        }

        /// <summary>
        /// Builds one detail per item in lItemsTrans. Each detail carries its prices, an optional
        /// line discount, and the taxes found in lItemsTax for the same NroLinea and CodItem. The
        /// total is then recalculated from those taxes, and zero-value lines are rewritten as free
        /// samples.
        /// </summary>
        static FacturaDetalle[] GetDetalleFactura(cTransERP Doc)
        {
            List<FacturaDetalle> lDetalles = new List<FacturaDetalle>();

            foreach (var vItem in Doc.lItemsTrans)
            {
                FacturaDetalle vDetalle = new FacturaDetalle
                {
                    cantidadPorEmpaque = "0",
                    cantidadReal = vItem.Cantidad.stDO(),
                    cantidadRealUnidadMedida = "93",
                    cantidadUnidades = vItem.Cantidad.stDO(),
                    codigoProducto = vItem.CodItem,
                    codigoTipoPrecio = "0",
                    descripcion = vItem.DescripCompleta.Trim().Replace("<DESCRIP/>", ""),
                    descripcionTecnica = "",
                    estandarCodigo = "999",
                    estandarCodigoProducto = "999",
                    marca = "",
                    muestraGratis = "false",
                    precioTotal = (vItem.TotalItem + vItem.MontoImp).stDO(),
                    precioTotalSinImpuestos = vItem.TotalItem.stDO(),
                    precioVentaUnitario = vItem.DescuentoPorc == 0 ? vItem.Precio.stDO() : vItem.PriceO.stDO(),
                    precioReferencia = vItem.DescuentoPorc == 0 ? vItem.Precio.stDO() : vItem.PriceO.stDO(),
                    secuencia = vItem.NroLinea.ToString(),
                    unidadMedida = vItem.Unidad
                };

                // Math.Abs lets a negative DescuentoPorc still produce a discount entry. For
                // example, PriceO 100, Precio 90 and Cantidad 3 give monto 30, montoBase 300, and
                // the absolute percentage.
                if (Math.Abs(vItem.DescuentoPorc) > 0)
                {
                    CargosDescuentos vDsctoLinea = new CargosDescuentos
                    {
                        codigo = "95",
                        descripcion = "Descuento Aplicado",
                        indicador = "false",
                        monto = Math.Abs((vItem.PriceO - vItem.Precio) * vItem.Cantidad).stDO(),
                        montoBase = (vItem.PriceO * vItem.Cantidad).stDO(),
                        porcentaje = Math.Abs(vItem.DescuentoPorc).stDO(),
                        secuencia = "0",
                    };

                    vDetalle.cargosDescuentos = new CargosDescuentos[] { vDsctoLinea };
                }

                // Item taxes are matched on both the line number and the item code, so a tax row
                // whose code differs from its line's item is not attached.
                var lTax = Doc.lItemsTax.Where(x => x.NroLinea == vItem.NroLinea & x.CodItem == vItem.CodItem).ToList();

                decimal valorTot = 0;
                decimal baseImponible = lTax.Sum(c => c.TGravable);
                decimal valorTotImpuestos = lTax.Sum(c => c.Monto);

                // The tax arrays are filled only when the raw tax amounts or bases are positive.
                // Otherwise impuestosDetalles and impuestosTotales stay unset.
                if (valorTotImpuestos > 0 | baseImponible > 0)
                {
                    var lImpuesto = new List<FacturaImpuestos>();
                    var totImpuestos = new List<ImpuestosTotales>();

                    foreach (var vTax in lTax)
                    {
                        var valorTotalTrib = vTax.Monto;
                        var codigoTotalImp = "01";
                        var unidadMedida = "93";
                        decimal unidadMedidaTributo = 0;
                        decimal valorTributoUnidad = 0;
                        decimal baseImponibleTotalImp = vTax.TGravable;
                        decimal porcentajeTOTALImp = vTax.MtoTax;

                        // Uses the same code grouping as GetDetalleImpuestos. Any change to the
                        // mapping needs to be made in both switches to keep line and document
                        // taxes consistent.
                        switch (vTax.CodTaxs)
                        {
                            case "01": //IVA
                            case "02": //IVA
                            case "03": //IVA
                                codigoTotalImp = "01";
                                baseImponibleTotalImp = 0;
                                porcentajeTOTALImp = 0;
                                break;

                            case "04": //INC
                            case "05": //INC
                                codigoTotalImp = "04";
                                break;

                            case "06": //RTE
                            case "35": //RTE
                                codigoTotalImp = "06";
                                break;

                            case "20": //APC
                            case "18": //APC
                                baseImponibleTotalImp = 0;
                                codigoTotalImp = "20";
                                unidadMedidaTributo = vTax.Monto * 100 / vTax.MtoTasa;
                                porcentajeTOTALImp = 0;
                                valorTotalTrib = vTax.Monto;
                                valorTributoUnidad = vTax.MtoTasa;
                                break;

                            case "07": //RFT
                            case "36": //RFT
                                codigoTotalImp = "07";
                                break;

                            default:
                                if (vTax.CodTaxs.stLeft(2) == "TS")
                                    codigoTotalImp = "TS";
                                else
                                    codigoTotalImp = "01";
                                break;
                        }

                        // Fixed-amount taxes are recomputed from the quantity. For example,
                        // Cantidad 4 with MtoTax 250 gives a line tax value of 1000, whatever
                        // vTax.Monto holds.
                        if (vTax.EsPorct == 0 & codigoTotalImp != "20")
                        {
                            unidadMedida = "94";
                            valorTotalTrib = vItem.Cantidad * vTax.MtoTax;
                            unidadMedidaTributo = vTax.MtoTax;
                            valorTributoUnidad = vTax.MtoTax;
                        }

                        // valorTot sums the possibly recomputed values. It therefore differs from
                        // valorTotImpuestos, which sums the raw Monto, when fixed-amount taxes are
                        // present.
                        valorTot += valorTotalTrib;

                        FacturaImpuestos vFacturaImpuestos = new FacturaImpuestos
                        {
                            baseImponibleTOTALImp = baseImponibleTotalImp.stDO(),
                            codigoTOTALImp = codigoTotalImp,
                            porcentajeTOTALImp = porcentajeTOTALImp.stDO(),
                            unidadMedida = unidadMedida,
                            valorTOTALImp = valorTotalTrib.stDO(),
                            valorTributoUnidad = valorTributoUnidad.stDO(),
                            unidadMedidaTributo = unidadMedidaTributo.stDO()
                        };
                        lImpuesto.Add(vFacturaImpuestos);

                        ImpuestosTotales vITotales = new ImpuestosTotales
                        {
                            codigoTOTALImp = codigoTotalImp,
                            montoTotal = valorTotalTrib.stDO()
                        };
                        totImpuestos.Add(vITotales);
                    }


                    vDetalle.impuestosDetalles = lImpuesto.OrderBy(x => x.codigoTOTALImp).ToArray();
                    vDetalle.impuestosTotales = totImpuestos.OrderBy(x => x.codigoTOTALImp).ToArray();
                }

                // Replaces the earlier TotalItem + MontoImp total with the subtotal plus the
                // reported tax values, so the line total matches its tax entries.
                vDetalle.precioTotal = (vItem.TotalItem + valorTot).stDO();

                // A line with a zero subtotal and zero raw tax is sent as a free sample: price
                // type "06", zero prices and quantity, and no tax arrays. Any tax entries built
                // above for it are discarded.
                if (vItem.TotalItem == 0 & valorTotImpuestos == 0)
                {
                    vDetalle.codigoTipoPrecio = "06";
                    vDetalle.cantidadPorEmpaque = "0";
                    vDetalle.cantidadReal = "0.00";
                    vDetalle.muestraGratis = "true";
                    vDetalle.precioReferencia = "0.00";
                    vDetalle.precioVentaUnitario = "0.00";
                    vDetalle.precioTotal = "0";
                    vDetalle.precioTotalSinImpuestos = "0";
                    vDetalle.impuestosDetalles = null;
                    vDetalle.impuestosTotales = null;
                }

                lDetalles.Add(vDetalle);
            }

            return lDetalles.ToArray();
        }

        /// <summary>
        /// Any exception while building the client is written to the console and rethrown, so no
        /// invoice is built without a client.
        /// </summary>
        static Cliente GetCliente(cTransERP Doc)
        {
            try
            {
                // Only identification types "31" and "50" send a verification digit. All other
                // types send an empty string, both here and in the legal info.
                bool tieneDigitoVerif = Doc.oClient.oInfoCol.TipoIdentificacion == "31" | Doc.oClient.oInfoCol.TipoIdentificacion == "50";

                Cliente vCliente = new Cliente()
                {
                    actividadEconomicaCIIU = Doc.oClient.oInfoCol.ActividadEconomica,
                    email = Doc.oClient.Email,
                    nombreComercial = null,
                    nombreContacto = null,
                    nombreRazonSocial = Doc.Descrip,
                    nota = null,
                    notificar = Doc.oClient.Email.Contains("@") ? "true" : "false",
                    numeroDocumento = Doc.oClient.ID3,
                    numeroIdentificacionDV = tieneDigitoVerif ? Doc.oClient.oInfoCol.DigitoVerificador.ToString() : "",
                    segundoNombre = null,
                    telefax = null,
                    telefono = Doc.Telef.Replace("<TELEF/>", ""),
                    tipoIdentificacion = Doc.oClient.oInfoCol.TipoIdentificacion.ToString(),
                    tipoPersona = "1",  //1 => Persona Natural
                    destinatario = new Destinatario[1],
                    detallesTributarios = new Tributos[1],
                    responsabilidadesRut = new Obligaciones[1],
                    direccionFiscal = null,
                    direccionCliente = null
                };

                // The address is set only when the three document address lines are not all empty.
                // Otherwise both the fiscal and client addresses stay null.
                if ((Doc.Direc1 + Doc.Direc2 + Doc.Direc3).Length > 0)
                {
                    Direccion vDireccion = new Direccion
                    {
                        aCuidadoDe = null,
                        aLaAtencionDe = null,
                        bloque = null,
                        buzon = null,
                        calle = null,
                        calleAdicional = null,
                        ciudad = Doc.oClient.CiudadDescrip,
                        codigoDepartamento = string.Format("{0:00}", Doc.oClient.CiudadCod).stLeft(2),
                        correccionHusoHorario = null,
                        departamento = Doc.oClient.EstadoDescrip,
                        departamentoOrg = null,
                        direccion = Doc.Direc1 + Doc.Direc2 + Doc.Direc3,
                        distrito = null,
                        habitacion = null,
                        lenguaje = "es",
                        localizacion = null,
                        municipio = string.Format("{0:00}", Doc.oClient.CiudadCod),
                        nombreEdificio = null,
                        numeroEdificio = null,
                        numeroParcela = null,
                        pais = "CO",
                        piso = null,
                        region = null,
                        subDivision = null,
                        ubicacion = null,
                        zonaPostal = Doc.oClient.ZipCode
                    };

                    // The same Direccion instance is assigned as both the fiscal and the client
                    // address, so changing one later changes the other.
                    vCliente.direccionFiscal = vDireccion;
                    vCliente.direccionCliente = vDireccion;
                }

                InformacionLegal vInfLegal = new InformacionLegal
                {
                    codigoEstablecimiento = "01",
                    nombreRegistroRUT = Doc.Descrip,
                    numeroIdentificacion = Doc.oClient.ID3,
                    numeroIdentificacionDV = tieneDigitoVerif ? Doc.oClient.oInfoCol.DigitoVerificador.ToString() : "",
                    numeroMatriculaMercantil = null,
                    prefijoFacturacion = null,
                    tipoIdentificacion = Doc.oClient.oInfoCol.TipoIdentificacion.ToString()
                };

                vCliente.informacionLegalCliente = vInfLegal;

                Destinatario vDest = new Destinatario
                {
                    canalDeEntrega = "false",
                    fechaProgramada = DateTime.Now.ToString("yyyy-MM-dd"),
                    mensajePersonalizado = null,
                    nitProveedorReceptor = "0",
                    telefono = Doc.oClient.Telef.Replace("<TELEF/>", ""),
                    email = new string[]
                    {
                        Doc.oClient.Email
                    }
                };

                vCliente.destinatario[0] = vDest;

                Tributos vTrib = new Tributos
                {
                    codigoImpuesto = "01",
                    extras = null
                };

                vCliente.detallesTributarios[0] = vTrib;

                Obligaciones vOblig = new Obligaciones
                {
                    obligaciones = Doc.oClient.oInfoCol.ResponsabilidadesFiscales,
                    regimen = Doc.oClient.oInfoCol.RegimenFiscal,
                    extras = null
                };

                vCliente.responsabilidadesRut[0] = vOblig;

                return vCliente;
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex);
                throw;
            }
        }
    }
}
