/*
 * Converts one fiscal transaction held by cCydeTra into the nested TFVeImpD document.
 * MapTransaction first loads credentials from the configuration into a static field, then builds
 * the header, the item lines and the additional info from the ERP transaction. The header holds
 * document identification, seller, buyer and two totals blocks. One totals block uses the
 * operation rate and the other uses the other-currency rate, both derived in MapHeader from
 * credentials.FactorOper and the transaction Factor. Every private mapper that reads credentials
 * relies on MapTransaction having set it first. Item lines and tax subtotals get their tax codes
 * from the same GetTaxCode mapping.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using RestSharp;
using Newtonsoft.Json;
using CydeTra;
using CydeTra.Extensiones;
using TFVeImpD = GarreTec.TFVeImpD;

namespace FiscalBridge
{
    class InvoiceMapper
    {
        /// <summary>
        /// Shared by the mappers and replaced at the start of each MapTransaction call. A private
        /// mapper that ran before that call would find it null or holding the settings of the
        /// previous transaction.
        /// </summary>
        static ElectronicInvoiceCredentials credentials;
        public static TFVeImpD.cTransFD MapTransaction(cCydeTra fiscal)
        {
            credentials = ElectronicInvoiceCredentials.FromConfig(fiscal);
            // Initializer members are evaluated in the order written, so the header, and with it
            // MapBuyer's reading of credentials, runs before the items and the additional info.
            // Retention details, trips and dispatch guide are sent as null.
            TFVeImpD.cTransFD transFD = new TFVeImpD.cTransFD
            {
                documentoElectronico = new TFVeImpD.cDocumentoelectronico
                {
                    encabezado = MapHeader(fiscal),
                    detallesItems = MapItems(fiscal),
                    detallesRetencion = null,
                    viajes = null,
                    infoAdicional = MapAdditionalInfo(fiscal),
                    guiaDespacho = null
                }
            };

            return transFD;
        }
        /// <summary>
        /// Builds one detail line per ERP item, in list order, and keeps NroLinea as the line
        /// number. Each line gets its own extra-info list. That list holds the description overflow
        /// when there is any, the other-currency prices when FactorOper has a marker, and an
        /// observation entry that is added on every line.
        /// </summary>
        private static List<TFVeImpD.cDetallesitem> MapItems(cCydeTra fiscal)
        {
            cTransERP trans = fiscal.oTransERP;
            cConfig config = fiscal.oConfig;
            List<TFVeImpD.cDetallesitem> items = new List<TFVeImpD.cDetallesitem>();
            foreach (cItemTrans item in trans.lItemsTrans)
            {
                string fullDescription = item.DescripCompleta.Trim();
                string description = Extensiones.stLeft(fullDescription, 255);
                // Text past the first 255 characters goes into an extra-info entry so it still
                // reaches the document. A 300-character description leaves 45 characters here, and
                // 255 or fewer leaves an empty string, which adds no entry.
                string remainingDescription = fullDescription.Length <= 255 ? "" : fullDescription.Substring(255);
                List<TFVeImpD.cInfoadicional> additionalInfo = new List<TFVeImpD.cInfoadicional>();
                if (!string.IsNullOrEmpty(remainingDescription))
                {
                    additionalInfo.Add(TFVeImpD.cInfoadicional.Create(StringTable.ReadPackedString(2419), remainingDescription));
                }
                // Prices start as the item's own amounts formatted by stDO and change below only
                // when FactorOper carries a marker. The other-currency copies start equal to them.
                string unitPrice = item.Precio.stDO();
                string itemPrice = item.TotalItem.stDO();
                string otherUnitPrice = unitPrice;
                string otherItemPrice = itemPrice;
                // Si el factor es dolar y lo aplica en operacion
                string factorOperation = credentials.FactorOper;
                // The first marker multiplies the operation prices by Factor. The second divides
                // the other-currency prices by it. If both are present, only the second applies,
                // as in the header totals. For example, Precio 10 with Factor 4 gives 40, or 2.5.
                if (factorOperation.Contains(StringTable.ReadPackedString(447)) || factorOperation.Contains(StringTable.ReadPackedString(450)))
                {
                    if (factorOperation.Contains(StringTable.ReadPackedString(447)) && !factorOperation.Contains(StringTable.ReadPackedString(450)))
                    {
                        unitPrice = (item.Precio * trans.Factor).stDO();
                        itemPrice = (item.TotalItem * trans.Factor).stDO();
                    }
                    if (factorOperation.Contains(StringTable.ReadPackedString(450)))
                    {
                        otherUnitPrice = (item.Precio / trans.Factor).stDO();
                        otherItemPrice = (item.TotalItem / trans.Factor).stDO();
                    }
                    // Both entries are added whenever either marker is present. With only the
                    // first marker they hold the unscaled item amounts, because they were copied
                    // before the operation prices were multiplied.
                    additionalInfo.Add(TFVeImpD.cInfoadicional.Create(StringTable.ReadPackedString(2434), otherUnitPrice));
                    additionalInfo.Add(TFVeImpD.cInfoadicional.Create(StringTable.ReadPackedString(2469), otherItemPrice));
                }
                //agregar puesto a la observacion
                StringBuilder observation = new StringBuilder();
                // Append returns the same builder, so openTag, seatTag and closeTag all point to
                // observation. The text builds up as the opening piece, the seat, any serial lines
                // and the closing piece.
                StringBuilder openTag = observation.Append(StringTable.ReadPackedString(2498));
                StringBuilder seatTag = observation.Append(StringTable.ReadPackedString(2501) + item.PuestoI + StringTable.ReadPackedString(2536));
                // Serial lines are written only when DEsSeri is 1. Each line is numbered index +
                // 1, so two serials appear as 1 and 2.
                if (item.DEsSeri == 1)
                {
                    List<string> serials = item.getSeriales(trans.lItemsSerials);
                    for (int index = 0; index < serials.Count; index++)
                    {
                        observation.Append(string.Format(StringTable.ReadPackedString(2539), index + 1, serials[index]));
                    }
                }
                StringBuilder closeTag = observation.Append(StringTable.ReadPackedString(2590));
                // Stored under the same field key that MapAdditionalInfo uses for its JSON
                // summary.
                additionalInfo.Add(TFVeImpD.cInfoadicional.Create(StringTable.ReadPackedString(724), observation.ToString()));

                string itemCode = credentials.codItem ? item.CodItem : item.Refere;

                // valorIVA is the tax per unit, for example MontoImp 16 over Cantidad 4 gives 4.
                // valorTotalItem adds the whole tax to TotalItem. The goods-or-service indicator
                // reuses the two strings that GetTaxCode compares against.
                TFVeImpD.cDetallesitem detail = new TFVeImpD.cDetallesitem
                {
                    numeroLinea = item.NroLinea.ToString(),
                    codigoCIIU = null,
                    codigoPLU = itemCode,
                    indicadorBienoServicio = item.EsServ == 0 ? StringTable.ReadPackedString(2596) : StringTable.ReadPackedString(2593),
                    descripcion = description,
                    cantidad = item.Cantidad.stDO(),
                    unidadMedida = item.Unidad,
                    precioUnitario = unitPrice,
                    precioUnitarioDescuento = null,
                    montoBonificacion = null,
                    descripcionBonificacion = null,
                    descuentoMonto = null,
                    precioItem = itemPrice,
                    codigoImpuesto = GetTaxCode(item.TipoIVA.ToString(), item.CodTaxs),
                    tasaIVA = item.MtoTax.stDO(),
                    valorIVA = (item.MontoImp / item.Cantidad).stDO(),
                    valorTotalItem = (item.TotalItem + item.MontoImp).stDO(),
                    infoAdicionalItem = additionalInfo,
                    listaItemOTI = null
                };


                items.Add(detail);
            }
            return items;
        }
        /// <summary>
        /// Returns two document-level entries: the full transaction notes, and a JSON balance
        /// summary built from the credit amount and the six configured additional values.
        /// </summary>
        private static List<TFVeImpD.cInfoadicional> MapAdditionalInfo(cCydeTra fiscal)
        {
            cTransERP trans = fiscal.oTransERP;
            cConfig config = fiscal.oConfig;
            string issueDate = trans.FechaE.stFecha();
            string factor = trans.Factor.stDO();
            BalanceSummary<string, string, string, string, string, string, string> summary = new BalanceSummary<string, string, string, string, string, string, string>(trans.Credito.stDO(),
                                                                                                                 credentials.adicional1,
                                                                                                                 credentials.adicional2,
                                                                                                                 credentials.adicional3,
                                                                                                                 credentials.adicional4,
                                                                                                                 credentials.adicional5,
                                                                                                                 credentials.adicional6
                                                                                                                 );
            // Each Replace runs over the whole JSON, including the configured values. Every
            // occurrence of the first token becomes the issue date, and every occurrence of the
            // second becomes the factor.
            string summaryJson = summary.toJson();
            List<TFVeImpD.cInfoadicional> associations = new List<TFVeImpD.cInfoadicional>() {
                    new TFVeImpD.cInfoadicional{campo = StringTable.ReadPackedString(2599), valor = trans.NotasCompleta},
                    new TFVeImpD.cInfoadicional{campo = StringTable.ReadPackedString(724), valor = summaryJson.Replace(StringTable.ReadPackedString(2610), issueDate).Replace(StringTable.ReadPackedString(2625), factor)},
                };
            return associations;
        }
        /// <summary>
        /// Maps a tax type to a tax code, with the default code for any type not listed. Item lines
        /// and tax subtotals both use it, and MapTotals filters on its outputs when summing tax.
        /// </summary>
        private static string GetTaxCode(string taxType, string taxCodes)
        {
            string taxCode = StringTable.ReadPackedString(2640);
            if (taxType == StringTable.ReadPackedString(2596))
            {
                taxCode = StringTable.ReadPackedString(2646);
            }
            else if (taxType == StringTable.ReadPackedString(2593))
            {
                taxCode = StringTable.ReadPackedString(2649);
            }
            else if (taxType == StringTable.ReadPackedString(2643))
            {
                taxCode = StringTable.ReadPackedString(1632);
            }
            else if (taxType == StringTable.ReadPackedString(1065))
            {
                // For this type the code is taken over only when taxCodes equals that one value;
                // otherwise the default set above stays.
                if (taxCodes == StringTable.ReadPackedString(2652)) taxCode = StringTable.ReadPackedString(2652);
            }
            else
            {
                taxCode = StringTable.ReadPackedString(2640);
            }
            return taxCode;
        }
        /// <summary>
        /// Always returns four entries. Three carry CancelT, CancelE and CancelC on the issue date
        /// with exchange rate 0. The fourth has amount zero and uses the same currency string that
        /// MapTotals sets for the other-currency totals.
        /// </summary>
        private static List<TFVeImpD.cFormaspago> MapPaymentMethods(cTransERP trans)
        {
            List<TFVeImpD.cFormaspago> formasPago = new List<TFVeImpD.cFormaspago>()
                        {
                                new TFVeImpD.cFormaspago{
                                    descripcion = StringTable.ReadPackedString(2661),
                                    fecha = trans.FechaE.stFecha(),
                                    forma = StringTable.ReadPackedString(2678),
                                    monto = trans.CancelT.stDO(),
                                    moneda = StringTable.ReadPackedString(2683),
                                    tipoCambio = 0d.stDO()
                                },
                                new TFVeImpD.cFormaspago{
                                    descripcion = StringTable.ReadPackedString(2690),
                                    fecha = trans.FechaE.stFecha(),
                                    forma = StringTable.ReadPackedString(2709),
                                    monto = trans.CancelE.stDO(),
                                    moneda = StringTable.ReadPackedString(2683),
                                    tipoCambio = 0d.stDO()
                                },
                                new TFVeImpD.cFormaspago{
                                    descripcion = StringTable.ReadPackedString(2714),
                                    fecha = trans.FechaE.stFecha(),
                                    forma = StringTable.ReadPackedString(2729),
                                    monto = trans.CancelC.stDO(),
                                    moneda = StringTable.ReadPackedString(2683),
                                    tipoCambio = 0d.stDO()
                                },
                                new TFVeImpD.cFormaspago{
                                    descripcion = StringTable.ReadPackedString(2734),
                                    fecha = trans.FechaE.stFecha(),
                                    forma = StringTable.ReadPackedString(2769),
                                    monto = 0d.stDO(),
                                    moneda = StringTable.ReadPackedString(1665),
                                    tipoCambio = 0d.stDO()
                                }
                        };
            return formasPago;
        }
        /// <summary>
        /// Null tax entries are skipped and a null lTAXES gives an empty list. The base is
        /// TGravable times the rate, and the value is that base times MtoTax / 100. For example
        /// TGravable 100, rate 1 and MtoTax 16 give base 100 and value 16.
        /// </summary>
        private static List<TFVeImpD.cImpuestossubtotal> MapTaxSubtotals(cTransERP trans, decimal exchangeRate)
        {
            List<TFVeImpD.cImpuestossubtotal> impuesto = trans.lTAXES?.Where(tax => tax != null).Select(tax => new TFVeImpD.cImpuestossubtotal
            {
                codigoTotalImp = GetTaxCode(tax.TipoIVA.ToString(), tax.CodTaxs),
                alicuotaImp = tax.MtoTax.stDO(),
                baseImponibleImp = (tax.TGravable * exchangeRate).stDO(),
                valorTotalImp = (tax.TGravable * exchangeRate * tax.MtoTax / 100).stDO()
            }).ToList() ?? new List<TFVeImpD.cImpuestossubtotal>();

            // Solo para el exonerado
            if (trans.TExento > 0)
            {
                // The exempt entry uses the default code and rate 0, and repeats the scaled exempt
                // amount as both base and value. MapTotals leaves this code out of the tax sum.
                TFVeImpD.cImpuestossubtotal voExento = new TFVeImpD.cImpuestossubtotal()
                {
                    codigoTotalImp = StringTable.ReadPackedString(2640),
                    alicuotaImp = 0m.stDO(),
                    baseImponibleImp = ((trans.TExento * exchangeRate)).stDO(),
                    valorTotalImp = ((trans.TExento * exchangeRate)).stDO()
                };
                impuesto.Add(voExento);
            }
            return impuesto;
        }
        private static TFVeImpD.cTotales MapTotals(cTransERP trans, decimal exchangeRate, bool otherCurrency)
        {
            string currency = null;
            string rate = null;
            // Built on every call and replaced by null in the other-currency block, so payment
            // methods are sent only with the operation totals.
            List<TFVeImpD.cFormaspago> paymentMethods = MapPaymentMethods(trans);
            if (otherCurrency)
            {
                currency = StringTable.ReadPackedString(1665);
                rate = trans.Factor.stDO();
                paymentMethods = null;
            }

            List<TFVeImpD.cImpuestossubtotal> taxSubtotals = MapTaxSubtotals(trans, exchangeRate);
            // Sums the formatted subtotal values after parsing them back, so stDO output has to
            // parse with Decimal.Parse under the current culture or this throws FormatException.
            // Entries with either excluded code add nothing.
            decimal totalTax = taxSubtotals.Where(subtotal => subtotal.codigoTotalImp != StringTable.ReadPackedString(2652)).Where(subtotal => subtotal.codigoTotalImp != StringTable.ReadPackedString(2640)).Sum(subtotal => Decimal.Parse(subtotal.valorTotalImp));
            // At rate 1, totalAPagar is MtoTotal itself. The amount in words always comes from
            // MtoTotal times the rate. montoTotalConIVA subtracts Descuentos, while subtotal does
            // not.
            decimal totalToPay = trans.MtoTotal * exchangeRate;

            // Si es diferente al total se calcula local
            if (exchangeRate != 1)
            {
                // Recomputed from the parts at this rate. For example rate 0.25, TGravable 100,
                // TExento 20 and tax 16% give 25 + 5 + 4 = 34.
                totalToPay = (trans.TGravable + trans.TExento) * exchangeRate + totalTax;
            }
            // Solo OPERACION
            TFVeImpD.cTotales totals = new TFVeImpD.cTotales
            {
                Moneda = currency,
                TipoCambio = rate,
                nroItems = trans.lItemsTrans.Count.ToString(),
                montoGravadoTotal = (trans.TGravable * exchangeRate).stDO(),
                montoExentoTotal = (trans.TExento * exchangeRate).stDO(),
                subtotal = ((trans.TGravable + trans.TExento) * exchangeRate).stDO(),
                montoEnLetras = (trans.MtoTotal * exchangeRate).stMontoLetra(),
                totalDescuento = (trans.Descuentos * exchangeRate).stDO(),
                totalIVA = totalTax.stDO(),
                montoTotalConIVA = ((trans.TGravable + trans.TExento - trans.Descuentos) * exchangeRate + totalTax).stDO(),
                totalAPagar = (totalToPay).stDO(),
                impuestosSubtotal = taxSubtotals,
                formasPago = paymentMethods
            };

            return totals;
        }
        /// <summary>
        /// Type and number of the identification both come from the uppercased ID3, each one by
        /// removing a different regex pattern from it.
        /// </summary>
        private static TFVeImpD.cComprador MapBuyer(cCydeTra fiscal)
        {
            cTransERP trans = fiscal.oTransERP;
            cConfig config = fiscal.oConfig;
            string idType = Regex.Replace(trans.oClient.ID3.ToUpper(), StringTable.ReadPackedString(2774), "");
            string idNumber = Regex.Replace(trans.oClient.ID3.ToUpper(), StringTable.ReadPackedString(2791), "");
            List<string> emails = new List<string>() { trans.oClient.Email };

            // Configured addresses are added only when the string is non-empty and contains the
            // marker. They follow the client's own email, and Split keeps empty pieces, so "a;b;"
            // adds "a", "b" and "".
            if (credentials.correo.Length > 0 & credentials.correo.Contains(StringTable.ReadPackedString(2804)))
            {
                string[] extraEmails = credentials.correo.Split(';');
                emails.AddRange(extraEmails);
            }

            TFVeImpD.cComprador buyer = new TFVeImpD.cComprador
            {
                tipoIdentificacion = idType,
                numeroIdentificacion = idNumber,
                razonSocial = trans.oClient.Descrip,
                direccion = trans.oClient.DirecCompleta,
                pais = StringTable.ReadPackedString(2807),
                telefono = new List<string>() { trans.oClient.Telef },
                correo = emails
            };
            return buyer;
        }
        /// <summary>
        /// CodVend is sent both as the seller code and as the cashier number.
        /// </summary>
        private static TFVeImpD.cVendedor MapSeller(cTransERP trans)
        {
            TFVeImpD.cVendedor seller = new TFVeImpD.cVendedor
            {
                codigo = trans.CodVend,
                nombre = trans.DescVend,
                numCajero = trans.CodVend
            };
            return seller;
        }
        /// <summary>
        /// Fills the affected-invoice fields only for one transaction type and leaves them null for
        /// the others. The payment type, document type and issue time are derived from the
        /// transaction. Series comes from credentials, and branch, sale type and currency are fixed
        /// strings.
        /// </summary>
        private static TFVeImpD.cIdentificaciondocumento MapDocumentIdentification(cCydeTra fiscal)
        {
            cTransERP trans = fiscal.oTransERP;
            string affectedDate = null;
            string affectedAmount = null;
            string affectedComment = null;
            string affectedNumber = null;
            string affectedSeries = null;
            if (trans.TipoFac == StringTable.ReadPackedString(1611))
            {
                // The null-conditional operator ends the whole chain, so a missing oReferencia
                // leaves the date and number null. The affected amount is this transaction's own
                // MtoTotal.
                affectedDate = trans.oReferencia?.Fecha.stFecha();
                affectedAmount = trans.MtoTotal.stDO();
                affectedComment = "";
                affectedNumber = trans.oReferencia?.NumeroD;
                affectedSeries = StringTable.ReadPackedString(2812);
            }

            // A zero Credito selects one payment type, and any other value, including a negative
            // one, selects the other.
            string paymentType = trans.Credito == 0 ? StringTable.ReadPackedString(1635) : StringTable.ReadPackedString(1650);

            TFVeImpD.cIdentificaciondocumento identification = new TFVeImpD.cIdentificaciondocumento
            {
                tipoDocumento = trans.TipoFac == StringTable.ReadPackedString(1632) ? StringTable.ReadPackedString(2848) : StringTable.ReadPackedString(2843),
                numeroDocumento = trans.NumeroD,
                horaEmision = trans.FechaE.ToString(StringTable.ReadPackedString(2853)).ToLower(),
                tipoProveedor = null,
                tipoTransaccion = null,
                numeroPlanillaImportacion = null,
                numeroExpedienteImportacion = null,
                serieFacturaAfectada = affectedSeries,
                numeroFacturaAfectada = affectedNumber,
                fechaFacturaAfectada = affectedDate,
                montoFacturaAfectada = affectedAmount,
                comentarioFacturaAfectada = affectedComment,
                regimenEspTributacion = null,
                fechaEmision = trans.FechaE.stFecha(),
                fechaVencimiento = trans.FechaV.stFecha(),
                anulado = false,
                tipoDePago = paymentType,
                serie = credentials.serie,
                sucursal = StringTable.ReadPackedString(2876),
                tipoDeVenta = StringTable.ReadPackedString(2885),
                moneda = StringTable.ReadPackedString(2683),
            };
            return identification;
        }
        /// <summary>
        /// Rates per FactorOper: with only the first marker, the operation rate is Factor and the
        /// other rate is 1. With the second marker, the operation rate is 1 and the other rate is
        /// 1/Factor. With neither, both are 1. For example Factor 4 gives 4 and 1, or 1 and 0.25.
        /// </summary>
        private static TFVeImpD.cEncabezado MapHeader(cCydeTra fiscal)
        {
            cTransERP trans = fiscal.oTransERP;
            // Numeros a Dolar
            string factorOperation = credentials.FactorOper;
            decimal operationRate = 1;
            decimal otherCurrencyRate = 1;
            if (factorOperation.Contains(StringTable.ReadPackedString(447)) || factorOperation.Contains(StringTable.ReadPackedString(450)))
            {
                operationRate = factorOperation.Contains(StringTable.ReadPackedString(447)) ? trans.Factor : 1 / trans.Factor;
            }
            // * es asi
            if (factorOperation.Contains(StringTable.ReadPackedString(447)))
            {
                operationRate = trans.Factor;
                otherCurrencyRate = 1;
            }
            // * No es asi
            if (factorOperation.Contains(StringTable.ReadPackedString(450)))
            {
                operationRate = 1;
                otherCurrencyRate = 1 / trans.Factor;
            }
            // MapTotals runs twice, once with the operation rate and once with the other-currency
            // rate. Only the second call sets Moneda and TipoCambio and drops payment methods.
            TFVeImpD.cEncabezado header = new TFVeImpD.cEncabezado
            {
                identificacionDocumento = MapDocumentIdentification(fiscal),
                vendedor = MapSeller(trans),
                comprador = MapBuyer(fiscal),
                sujetoRetenido = null,
                totales = MapTotals(trans, operationRate, false),
                TotalesOtraMoneda = MapTotals(trans, otherCurrencyRate, true)
            };
            return header;
        }
    }
}
