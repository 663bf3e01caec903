/*
 * Builds a FacturaFacil.cTransaccion request from an ERP invoice held in a cCydeTra (its cTransERP
 * and cConfig). getTransaccion is the only public entry point. It fills the header from
 * configuration and a branch/billing-point lookup, then calls getDocument. getDocument picks the
 * document type code and assembles the receptor, items, payments, reference and export data from
 * the other static helpers. The helpers share no state; each reads only the cTransERP it is given
 * and returns a new object, and nothing is sent from here.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;
// using CydeTra.DatosFactElec; (a namespace that exists nowhere; nothing in this file uses it)
// using LanvoVik; (a namespace that exists nowhere; nothing in this file uses it)
using System.Runtime.Remoting.Contexts;
using CydeTra.Extensiones;
using RestSharp;
using Newtonsoft.Json;
using PAC_FACIL;

using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text.RegularExpressions;
using Microsoft.Win32;

namespace PellaRa
{
    class Procesar
    {
        /// <summary>
        /// Total must carry non-null oTransERP and oConfig. Credenciales must have at least four
        /// entries, because index 3 is read. The header id is the invoice NroUnico and the document
        /// body comes entirely from getDocument.
        /// </summary>
        public static FacturaFacil.cTransaccion getTransaccion(cCydeTra Total)
        {
            // Se copia información en variables propias

            cTransERP cFactura = Total.oTransERP;
            cConfig cConfiguracion = Total.oConfig;

            // Only a Testeo value equal to true selects PRUEBAS; any other value falls through to
            // PRODUCCION.
            string strEnvioAmbiente = cConfiguracion.oFactElec.Testeo == true ? Constantes.PRUEBAS : Constantes.PRODUCCION;

            string oISucursal;
            string oIPuntoFacturacion;

            // The fourth credential and the invoice FELSucursal select the branch code and billing
            // point. The result is dereferenced right away, so a null return would throw on the
            // next line.
            cSucursalFEL cSucursalYPunto = Func.getSucursalYPuntoFacturacion(cConfiguracion.oFactElec.Credenciales[3], cFactura.FELSucursal);
            oISucursal = cSucursalYPunto.Cod;
            oIPuntoFacturacion = cSucursalYPunto.PuntoFacturacion;

            // In .NET custom formats the '/' in "dd/MM/yyyy" is the current culture's date
            // separator, so the issue_date text follows the thread culture.
            FacturaFacil.cTransaccion oTransaccion = new FacturaFacil.cTransaccion
            {
                header = new FacturaFacil.cHeader()
                {
                    id = cFactura.NroUnico.ToString(),
                    environment = strEnvioAmbiente,
                    pos = oIPuntoFacturacion,
                    branch = new cNullable<string>(oISucursal),
                    issue_date = cFactura.FechaE.ToString("dd/MM/yyyy")
                },
                document = getDocument(cFactura)
            };
            return oTransaccion;
        }

        /// <summary>
        /// The type code depends on TipoFac and then on the client Clase. "FAST" with Clase "E"
        /// gives "03" plus dest_country and export_info, "F" gives "02", and any other Clase gives
        /// "01". "FD" gives Constantes.FP0004 when a reference with a non-empty HaciendaRespuesta
        /// exists, otherwise "00". Any other TipoFac gives an empty string. oCodPais and
        /// oInfoExport stay null unless the export branch runs.
        /// </summary>
        private static FacturaFacil.cDocument getDocument(cTransERP cFactura)
        {
            
            // Se definen algunas variables
            string oCodPais = null;
            FacturaFacil.cExport_info oInfoExport = null;
            string strTipoReceptor = "";
            // Determinamos el tipo de factura
            switch (cFactura.TipoFac)
            {
                case "FAST":
                    switch (cFactura.oClient.Clase)
                    {
                        case "E":
                            strTipoReceptor = "03";
                            // Same "country;...:address" layout that getReceptor parses, with
                            // the ';' split, so dest_country drops the ";..." suffix just as the
                            // receptor country does.
                            string[] arrClie = cFactura.oClient.DirecCompleta.Split(':');
                            // Example: DirecCompleta "US;1:Main St" splits to "US;1", then to "US"
                            // for dest_country.
                            oCodPais = arrClie.Length == 0 ? "PA" : arrClie[0].Split(';')[0];
                            oInfoExport = getInfoExport(cFactura);
                            break;
                        case "F":
                            strTipoReceptor = "02";
                            break;
                        default:
                            strTipoReceptor = "01";
                            break;
                    }
                    break;
                case "FD":
                    // The is-test also rejects a null oReferencia, and ?.Length treats a null
                    // HaciendaRespuesta as empty. getReferred uses the same condition, so referred
                    // is non-null exactly when this branch sets FP0004.
                    if (cFactura.oReferencia is CydeTra.cReferencia && cFactura.oReferencia.HaciendaRespuesta?.Length > 0)
                        strTipoReceptor = Constantes.FP0004;
                    else
                        strTipoReceptor = "00";
                    break;
                default:
                    strTipoReceptor = "";
                    break;
            }
            
            FacturaFacil.cDocument oDocument = new FacturaFacil.cDocument
            {
                fd_number = cFactura.NumeroD,
                type = strTipoReceptor,
                info = cFactura.NotasCompleta,
                dest_country = oCodPais,
                receptor = getReceptor(cFactura),
                items = getItemPAC(cFactura),
                payments = getPaymentPAC(cFactura),
                referred = getReferred(cFactura),
                export_info = oInfoExport,
                
            };
            return oDocument;
        }

        /// <summary>
        /// Reads incoterms from the second ':' segment of OrdenC; "OC12:CIF" gives "CIF", while
        /// "OC12" with no colon defaults to "FCA". A null OrdenC would throw.
        /// </summary>
        private static FacturaFacil.cExport_info getInfoExport(cTransERP cFactura) {
            string[] arreglo = cFactura.OrdenC.Split(':');
            string strincoterms = arreglo.Length > 1 ? arreglo[1] : "FCA" ;
            return new FacturaFacil.cExport_info() { incoterms = strincoterms };
        }

        /// <summary>
        /// Emits one cItem per entry of lItemsTrans, in list order. TipoIVA 1, 2 and 3 map to
        /// FC0E05, FC0E15 and FC0E20; any other value uses F0007.
        /// </summary>
        private static List<FacturaFacil.cItem> getItemPAC(cTransERP cFactura)
        {
            
            List<FacturaFacil.cItem> oItems = new List<FacturaFacil.cItem>();
            foreach (CydeTra.cItemTrans strRenglon in cFactura.lItemsTrans)
            {
                // Buscamos el código de impuesto para el item
                string codTax;
                switch (strRenglon.TipoIVA)
                {
                    case 1:
                        codTax = Constantes.FC0E05;
                        break;
                    case 2:
                        codTax = Constantes.FC0E15;
                        break;
                    case 3:
                        codTax = Constantes.FC0E20;
                        break;
                    default:
                        codTax = Constantes.F0007;
                        break;
                }

                // When several tax lines share the same line number and item code, FirstOrDefault
                // takes the first one.
                CydeTra.cTax oTaxTran = cFactura.lItemsTax.Where(x => x.NroLinea == strRenglon.NroLinea && x.CodItem == strRenglon.CodItem).FirstOrDefault();

                // The tax line is matched on both line number and item code. If no tax line
                // matches, oTaxTran is null and non-exempt lines send 0, as exempt lines
                // (EsExento != 0) always do.
                decimal importeExportacion = strRenglon.EsExento == 0 ? oTaxTran?.MontoOri ?? 0 : 0;

                string strProdDescrip = strRenglon.DescripCompleta.Trim();
                string strInfo = strRenglon.NroLote.Length > 0 ? "Lote: " + strRenglon.NroLote : "";
                if (strRenglon.Descrip10.Length > 0)
                {
                    // Replace removes every occurrence of the Descrip10 text anywhere in the
                    // description, and that text is still sent separately as gns.
                    strProdDescrip = strProdDescrip.Replace(strRenglon.Descrip10, "");
                }
                strInfo = strProdDescrip.Length > 500 ? strProdDescrip.Substring(500).Trim() : "";
                // The description sent is capped at 500 characters and then trimmed; for a
                // 620-character text only the first 500 characters go out.
                strProdDescrip = Extensiones.stLeft(strProdDescrip, 500).Trim();
                string strCodigoUnidadDGI = DGI.Datos.getUnidadesDGI(strRenglon.Unidad);
                // Non-alphanumeric characters are stripped before the 20-character cap, so
                // "AB-12/x" becomes "AB12x".
                string strCoditem = Extensiones.stLeft(Regex.Replace(strRenglon.CodItem, @"[^0-9a-zA-Z]", ""), 20);
                // Tax PAC
                List<FacturaFacil.cTaxPAC> oListaImpuestosPAC = new List<FacturaFacil.cTaxPAC>();

                // Each item always carries exactly one tax entry of type "01" with the line's tax
                // code, even when the amount is zero.
                if (importeExportacion > 0)
                {
                    FacturaFacil.cTaxPAC oTaxPAC = new FacturaFacil.cTaxPAC() { type = "01", code = codTax, amount = importeExportacion.stQua() };
                    oListaImpuestosPAC.Add(oTaxPAC);
                } else
                {
                    FacturaFacil.cTaxPAC oTaxPAC = new FacturaFacil.cTaxPAC() { type = "01", code = codTax, amount = importeExportacion.stQua() };
                    oListaImpuestosPAC.Add(oTaxPAC);
                }
                // price is Precio plus the absolute Descuento, and discount is the absolute
                // Descuento. For example, Precio 90 with Descuento -10 gives price 100 and
                // discount 10.
                FacturaFacil.cItem oItem = new FacturaFacil.cItem
                {
                    line = strRenglon.NroLinea,
                    price = (strRenglon.Precio + Math.Abs(strRenglon.Descuento)).stQua(),
                    quantity = strRenglon.Cantidad.stQua(),
                    description = strProdDescrip,
                    discount = Math.Abs(strRenglon.Descuento).stQua(),
                    mu = strCodigoUnidadDGI,
                    internal_code = strCoditem,
                    gns = strRenglon.Descrip10,
                    taxes = oListaImpuestosPAC
                };

                oItems.Add(oItem);
            }
            
            return oItems;
        }

        /// <summary>
        /// Adds entries in a fixed order: Credito as type "01", CancelE as FP0002, then the CancelT
        /// card split. MtoPagado accumulates every amount added so that a balancing "Faltante"
        /// entry can be appended at the end.
        /// </summary>
        private static List<FacturaFacil.cPayment> getPaymentPAC(cTransERP cFactura)
        {
            List<FacturaFacil.cPayment> oPayments = new List<FacturaFacil.cPayment>();
            decimal MtoPagado = 0;
            if (cFactura.Credito > 0)
            {
                MtoPagado += cFactura.Credito;
                FacturaFacil.cPayment oEfectivo = new FacturaFacil.cPayment()
                {
                    type = "01",
                    description = null,
                    amount = cFactura.Credito.stDO()
                };
                oPayments.Add(oEfectivo);
            }
            if (cFactura.CancelE > 0)
            {
                MtoPagado += cFactura.CancelE;
                FacturaFacil.cPayment oTC = new FacturaFacil.cPayment()
                {
                    type = Constantes.FP0002,
                    description = null,
                    amount = cFactura.CancelE.stDO()
                };
                oPayments.Add(oTC);
            }
            // When lPays has entries, the split comes from lPays and CancelT itself is ignored.
            // TipoIns 1 is summed into one FP0003 entry, TipoIns 2 into one FP0004 entry, and each
            // TipoIns above 2 becomes its own "TC" entry; TipoIns 0 or below is not sent. Example:
            // pays of 30 (1), 20 (2) and 15 (5) give three entries and add 65 whatever CancelT is.
            if (cFactura.CancelT > 0)
            {
                decimal nuevoMtoPagado = cFactura.CancelT;
                if (cFactura.lPays?.Count > 0)
                {
                    // Calcular pago con Tarjeta Debito
                    decimal mtoTotalDebito = cFactura.lPays.Where(oPago => oPago.TipoIns == 1).Select(oPago => oPago.PagoMonto).Sum();
                    if (mtoTotalDebito > 0)
                    {
                        MtoPagado += mtoTotalDebito; // Acumulado en oPayments
                        oPayments.Add(new FacturaFacil.cPayment()
                        {
                            type = Constantes.FP0003,
                            amount = mtoTotalDebito.stDO()
                        });
                    }

                    // Calcular pago con Tarjeta de Credito
                    decimal mtoTotalCredito = cFactura.lPays.Where(oPago => oPago.TipoIns == 2).Select(oPago => oPago.PagoMonto).Sum();
                    if (mtoTotalCredito > 0)
                    {
                        MtoPagado += mtoTotalCredito; // Acumulado en oPayments
                        oPayments.Add(new FacturaFacil.cPayment()
                        {
                            type = Constantes.FP0004,
                            amount = mtoTotalCredito.stDO()
                        });
                    }

                    // Calcular pagos con Otras Tarjetas de Credito
                    var oPagosOtrasTC = cFactura.lPays.Where(oPago => oPago.TipoIns > 2).ToList();
                    if (oPagosOtrasTC.Count > 0)
                    {
                        foreach (cPay item in oPagosOtrasTC)
                        {
                            FacturaFacil.cPayment oPagoOTC = new FacturaFacil.cPayment()
                            {
                                type = "TC",
                                description = item.IntPDescrip.Length < 10 ? "Otra " + item.IntPDescrip : item.IntPDescrip,
                                amount = item.PagoMonto.stDO()
                            };
                            MtoPagado += item.PagoMonto;
                            oPayments.Add(oPagoOTC);
                        }
                    }
                }
                else
                {
                    
                    // With no lPays detail, the whole CancelT becomes a single "TC" entry.
                    MtoPagado += nuevoMtoPagado;
                    FacturaFacil.cPayment oTarjetasTD = new FacturaFacil.cPayment()
                    {
                        type = "TC",
                        description = "Positra u otra",
                        amount = nuevoMtoPagado.stDO()
                    };
                    oPayments.Add(oTarjetasTD);
                }
            }

            // Si el monto pagado es menor, como mínimo se agrega el faltante
            if (MtoPagado < Math.Round(cFactura.MtoTotal, 2) || cFactura.MtoTotal == 0)
            {
                // The comparison uses MtoTotal rounded to 2 decimals, but the amount uses the
                // unrounded difference. Example: MtoTotal 100 and 85 paid gives a Faltante of 15,
                // while overpaying adds nothing. A zero MtoTotal always adds this entry, with
                // amount 0 minus MtoPagado.
                FacturaFacil.cPayment oFaltC = new FacturaFacil.cPayment()
                {
                    type = "TC",
                    description = "Faltante",
                    amount = (cFactura.MtoTotal - MtoPagado).stDO()
                };
                oPayments.Add(oFaltC);
            }

            return oPayments;
        }
        

        /// <summary>
        /// Defaults are contribution type FP0002, ruc_type FDRUC when TipoID3 is 1 and FDCEDULA
        /// otherwise, the full DirecCompleta as address, and country "PA". location has the form
        /// "EstadoCod-province-district".
        /// </summary>
        private static FacturaFacil.cReceptor getReceptor(cTransERP cFactura)
        {
           
            cClient oClient = cFactura.oClient;
            string contribType = Constantes.FP0002;
            string ruc_id = cFactura.oClient.ID3;
            string strdv = null;
            string ruc_type = (cFactura.oClient.TipoID3 == 1 ? Constantes.FDRUC : Constantes.FDCEDULA);
            string address = cFactura.oClient.DirecCompleta;
            string country = "PA";
            int codProvincia = 1;
            // Only the last three digits of CiudadCod are parsed, so leading zeros drop: 8004
            // gives "004", which becomes 4. Codes shorter than three characters fall back to 1.
            // MunicipioCod is handled the same way, so EstadoCod 8 could give "8-4-12".
            if (cFactura.oClient.CiudadCod.ToString().Length >= 3)
                codProvincia = int.Parse(cFactura.oClient.CiudadCod.ToString().Substring(cFactura.oClient.CiudadCod.ToString().Length - 3, 3));
            int codDistrito = 1;
            if (cFactura.oClient.MunicipioCod.ToString().Length >= 3)
                codDistrito = int.Parse(cFactura.oClient.MunicipioCod.ToString().Substring(cFactura.oClient.MunicipioCod.ToString().Length - 3, 3));
            string District = string.Format("{0}-{1}-{2}", oClient.EstadoCod, codProvincia, codDistrito);
            
            // TipoCli 0 and 4 set "01" and a check digit, 1 forces FDRUC, and 2 clears ruc_type
            // and location. 3 sets FDGUBERNAMENTAL with a check digit. Other values keep the
            // defaults with dv null. ToString("0") renders DigitoVerificador with no decimals.
            switch (cFactura.oClient.TipoCli)
            {
                case 0: // Anonimo
                case 4:
                    contribType = "01";
                    strdv = oClient.DigitoVerificador.ToString("0");
                    break;
                case 1: // Nacional
                    contribType = Constantes.FP0002;
                    ruc_type = Constantes.FDRUC;
                    break;
                case 2: // Extranjero
                    contribType = Constantes.FDEXTRANJERO;
                    ruc_type = null;
                    District = null;
                    break;
                case 3:
                    contribType = Constantes.FDGUBERNAMENTAL;
                    strdv = oClient.DigitoVerificador.ToString("0");
                    break;
            }

            // For Clase "E", DirecCompleta is read as "country;...:address". "US;1:Main St" gives
            // country "US" and address "Main St". A text with no colon gives address "N/D", and
            // anything after a second ':' is dropped.
            if (cFactura.oClient.Clase == "E")
            {
                string[] arrClie = cFactura.oClient.DirecCompleta.Split(':');
                country = arrClie.Length == 0 ? "PA" : arrClie[0];
                address = arrClie.Length > 1 ? arrClie[1] : "N/D";
                string[] arrCountry = country.Split(';');
                country = arrCountry.Length == 0 ? "PA" : arrCountry[0];
            }
            
            return new FacturaFacil.cReceptor
            {
                type = contribType,
                name = cFactura.getClieDescrip,
                ruc_type = ruc_type,
                address = address,
                email = cFactura.oClient.Email,
                ruc = ruc_id,
                dv = strdv,
                location = District,
                country = country
            };
        }

        /// <summary>
        /// Returns the earlier document's HaciendaRespuesta and its date as dd/MM/yyyy. Otherwise
        /// it returns null, which leaves document.referred null.
        /// </summary>
        private static FacturaFacil.cReferred getReferred(cTransERP cFactura)
        {
            
            if (cFactura.oReferencia is CydeTra.cReferencia && cFactura.oReferencia.HaciendaRespuesta?.Length > 0)
            {
                FacturaFacil.cReferred oRef = new FacturaFacil.cReferred()
                {
                    fd_number = cFactura.oReferencia?.HaciendaRespuesta,
                    fd_date = cFactura.oReferencia?.Fecha.ToString("dd/MM/yyyy")
                };
                return oRef;
            } else
                return null;
        }
    }
}
