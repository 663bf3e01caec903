/*
 * Builds the electronic fiscal document (DocumentoElectronico) for one ERP transaction held in a
 * cCydeTra. getDocumentoElectronico is the entry point: it resolves the branch code and billing
 * point from credential 2, then calls the private builders for transaction data, items, totals and
 * the global order. The totals builder creates the payment forms first and passes them on to the
 * installment-plan builder. Credential 3 switches numbered notes on or off for both the
 * transaction text and the item text, and credentials 4 to 7 supply extra note lines. No state is
 * kept between calls; everything comes from the objects passed in.
 */
using System;
using PellaRa.WSTFHKAPan;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using System.Text.RegularExpressions;
using System.Text;
using PellaRa.DGI;
using Extensiones = CydeTra.Extensiones.Extensiones;
using Math = System.Math;

namespace PellaRa
{
    internal class Funciones
    {
        /// <summary>
        /// Fills the transaction block. It chooses the document type from TipoFac and the client
        /// class, builds the informacionInteres text, and resolves the billing point. It also
        /// attaches client and export data, and adds references for debit and credit notes that
        /// point to an earlier document.
        /// </summary>
        private static datosTransaccion getDatosTransaccion(cCydeTra oCydeTra)
        {
            var oTransERP = oCydeTra.oTransERP;
            var oConfig = oCydeTra.oConfig;
            // This "1" is kept when TipoFac is none of FA, ND, NC or NE.
            var tipoDocumento = "1";
            // Destination is foreign ("2") only for export class "EX". Every other class, including
            // blanks, is treated as domestic ("1").
            var destinoOperacion = ((oTransERP.oClient.Clase == "EX") ? "2" : "1");
            switch (oTransERP.TipoFac)
            {
                case "FA":
                    tipoDocumento = "1";
                    switch (oTransERP.oClient.Clase)
                    {
                        case "FE":
                            tipoDocumento = "2";
                            break;
                        case "EX":
                            tipoDocumento = "3";
                            break;
                        default:
                            tipoDocumento = "1";
                            break;
                    }
                    break;
                case "ND":
                    // The null-conditional chain gives null when the reference or its response is
                    // missing, and null > 0 is false, so type "6" is chosen. Only a non-empty
                    // HaciendaRespuesta leads to the referenced type "5"; credit notes follow the
                    // same rule with "8" and "7".
                    if (!(oTransERP.oReferencia?.HaciendaRespuesta?.Length > 0))
                    {
                        tipoDocumento = "6";
                    }
                    else
                    {
                        tipoDocumento = "5";
                    }
                    break;
                case "NC":
                    if (!(oTransERP.oReferencia?.HaciendaRespuesta?.Length > 0))
                    {
                        tipoDocumento = "8";
                    }
                    else
                    {
                        tipoDocumento = "7";
                    }
                    break;
                case "NE":
                    tipoDocumento = "4";
                    break;
            }
            // Numbering is on when credential 3 is non-empty and is not "NA" in any letter case,
            // so "na" also turns it off.
            var numerarNotas = !string.IsNullOrEmpty(oConfig.oFactElec.Credenciales[3]?.ToUpper()) && oConfig.oFactElec.Credenciales[3].ToUpper() != "NA";
            // Takes the credentials at positions 4 to 7 and drops the empty ones. A shorter array
            // simply yields fewer lines.
            var list = oConfig.oFactElec.Credenciales.Skip(4).Take(4).Where(c => c.Length > 0).ToList();
            var informacionInteres = string.Empty;
            if (!numerarNotas)
            {
                // Without numbering, the full notes come first and each extra credential line
                // follows on its own line.
                informacionInteres = oTransERP.NotasCompleta + "\r\n" + string.Join("\r\n", list);
            }
            else
            {
                var stringBuilder = new StringBuilder();
                // The notes themselves are item 1, so the extra lines start at 2. For example, two
                // extras become "2)A" and "3)B".
                var list2 = list.Select((item, num) => string.Format("{0}){1}", num + 2, item)).ToList();
                // InfoAdd segments are appended only when InfoAdd contains "xNotas2". The counter
                // starts at list2.Count()+1 and is incremented before use, so with two extra lines
                // the first segment is numbered 4, right after "3)B".
                if (oTransERP.InfoAdd.Contains("xNotas2"))
                {
                    var num2 = list2.Count() + 1;
                    var array = oTransERP.InfoAdd.Split(new char[]
                    {
                        ';'
                    });
                    foreach (var text3 in array)
                    {
                        num2++;
                        string str;
                        // Only the text after the first colon is kept, so "Ref: 123" becomes
                        // "123". A segment with no colon is used whole.
                        if (text3.IndexOf(':') >= 0)
                        {
                            str = text3.Substring(text3.IndexOf(':') + 1);
                        }
                        else
                        {
                            str = text3;
                        }
                        var str2 = string.Format("\r\n{0}){1}", num2, str.Trim());
                        stringBuilder.Append(str2);
                    }
                }
                informacionInteres = "1)" + oTransERP.NotasCompleta + "\r\n" + string.Join("\r\n", list2) + "\r\n" + stringBuilder.ToString();
            }
            // Only the billing point is used here. getDocumentoElectronico makes the same call
            // again to get the branch code.
            var tuple = Func.getSucursalYPuntoFacturacion(oConfig.oFactElec.Credenciales[2], oTransERP.FELSucursal);
            var puntoFacturacion = tuple.PuntoFacturacion;
            // Every field except type, number, billing point, date, destination, notes, client and
            // export data is a fixed code that is the same for every document.
            var datosTransaccion = new datosTransaccion
            {
                tipoEmision = "1",
                tipoDocumento = tipoDocumento,
                numeroDocumentoFiscal = oTransERP.NumeroD,
                puntoFacturacionFiscal = puntoFacturacion,
                fechaEmision = oTransERP.FechaE.ToString("yyyy-MM-dd"),
                naturalezaOperacion = "1",
                tipoOperacion = "2",
                destinoOperacion = destinoOperacion,
                formatoCAFE = "2",
                entregaCAFE = "2",
                envioContenedor = "2",
                procesoGeneracion = "2",
                tipoVenta = "2",
                informacionInteres = informacionInteres,
                cliente = Funciones.getCliente(oTransERP),
                datosFacturaExportacion = Funciones.getDatosFacturaExportacion(oTransERP)
            };
            var array2 = new string[]
            {
                "ND",
                "NC"
            };
            // Uses the same test that chose types 5 and 7. Notes of types 6 and 8 therefore carry
            // no reference list.
            if (array2.Contains(oTransERP.TipoFac) && oTransERP.oReferencia?.HaciendaRespuesta?.Length > 0)
            {
                datosTransaccion.listaDocsFiscalReferenciados = Funciones.getDocsFiscalesReferenciados(oTransERP);
            }
            return datosTransaccion;
        }

        /// <summary>
        /// Maps the ERP client to the receiver block. TipoCli decides which identity fields are
        /// sent, and export clients get their country and address parsed out of DirecCompleta.
        /// </summary>
        private static cliente getCliente(cTransERP transERP)
        {
            var oClient = transERP.oClient;
            var tipoClienteFE = "1";
            var numeroRUC = oClient.ID3;
            string digitoVerificadorRUC = null;
            // TipoID3 1 maps to "1" and any other value to "2". The TipoCli switch below may
            // override this.
            var tipoContribuyente = (oClient.TipoID3 == 1) ? "1" : "2";
            string nroIdentificacionExtranjero = null;
            string tipoIdentificacion = null;
            // Uses the state code, then the last three digits of the city and municipality codes,
            // read as integers. Leading zeros are therefore lost: EstadoCod 8, CiudadCod 8012 and
            // MunicipioCod 80125 give "8-12-125".
            var codigoUbicacion = string.Format("{0}-{1}-{2}", oClient.EstadoCod, Funciones.getUltimosTresDigitos(oClient.CiudadCod.ToString()), Funciones.getUltimosTresDigitos(oClient.MunicipioCod.ToString()));
            // Types 0, 4 and 3 send a two-digit check digit, so 7 becomes "07". Type 1 forces
            // contribuyente "1" and sends no check digit. Type 2 clears RUC, contribuyente and
            // location, and moves ID3 into the foreign-ID field with identification type "13". Any
            // other value keeps the defaults and sends no check digit.
            switch (transERP.oClient.TipoCli)
            {
                case 0:
                case 4:
                    tipoClienteFE = "1";
                    digitoVerificadorRUC = oClient.DigitoVerificador.ToString("00");
                    break;
                case 1:
                    tipoClienteFE = "1";
                    tipoContribuyente = "1";
                    break;
                case 2:
                    tipoClienteFE = "2";
                    tipoContribuyente = null;
                    numeroRUC = null;
                    codigoUbicacion = null;
                    nroIdentificacionExtranjero = oClient.ID3;
                    tipoIdentificacion = "13";
                    break;
                case 3:
                    tipoClienteFE = "4";
                    digitoVerificadorRUC = oClient.DigitoVerificador.ToString("00");
                    break;
            }
            var cliente = new cliente
            {
                tipoClienteFE = tipoClienteFE,
                tipoContribuyente = tipoContribuyente,
                numeroRUC = numeroRUC,
                digitoVerificadorRUC = digitoVerificadorRUC,
                razonSocial = transERP.getClieDescrip,
                direccion = transERP.oClient.DirecCompleta,
                nroIdentificacionExtranjero = nroIdentificacionExtranjero,
                tipoIdentificacion = tipoIdentificacion,
                codigoUbicacion = codigoUbicacion,
                provincia = oClient.EstadoDescrip,
                distrito = oClient.CiudadDescrip,
                corregimiento = oClient.MunicipioDescrip,
                telefono1 = oClient.Telef,
                telefono2 = "",
                telefono3 = "",
                correoElectronico1 = oClient.lEmail.ElementAtOrDefault(0),
                correoElectronico2 = oClient.lEmail.ElementAtOrDefault(1),
                correoElectronico3 = oClient.lEmail.ElementAtOrDefault(2),
                pais = "PA",
                paisOtro = ""
            };
            // For export clients DirecCompleta is read as "country;otherCountry:address".
            // "US;Estados Unidos:Miami" gives pais "US", paisOtro "Estados Unidos" and direccion
            // "Miami". Split always returns at least one element, so with no colon only the
            // default address is used, and any text after a second colon is dropped.
            if (oClient.Clase == "EX")
            {
                var array = oClient.DirecCompleta.Split(new char[]
                {
                    ':'
                });
                var pais = (array.Length != 0) ? array[0] : "PA";
                var direccion = (array.Length > 1) ? array[1] : "Ciudad de Panama, Panama";
                var array2 = pais.Split(new char[]
                {
                    ';'
                });
                pais = ((array2.Length != 0) ? array2[0] : "PA");
                var paisOtro = (array2.Length > 1) ? array2[1] : "";
                cliente.pais = pais;
                cliente.paisOtro = paisOtro;
                cliente.direccion = direccion;
            }
            return cliente;
        }

        /// <summary>
        /// Builds one Item for each transaction line. It works out the tax rate and amount, a
        /// trimmed description, an extra-info text, and the price fields.
        /// </summary>
        private static listaItems getListaItems(cCydeTra oCydeTra)
        {
            var oTransERP = oCydeTra.oTransERP;
            var oConfig = oCydeTra.oConfig;
            var lItems = new listaItems();
            foreach (var cItemTrans in oTransERP.lItemsTrans)
            {
                var text = "0.00";
                // TipoIVA values 1, 2 and 3 map to the rates "7", "10" and "15". Any other value
                // gives "0.00".
                switch (cItemTrans.TipoIVA)
                {
                    case 1:
                        text = "7";
                        break;
                    case 2:
                        text = "10";
                        break;
                    case 3:
                        text = "15";
                        break;
                    default:
                        text = "0.00";
                        break;
                }
                var cTax = oTransERP.lItemsTax.Where(d => d.NroLinea == cItemTrans.NroLinea & d.CodItem == cItemTrans.CodItem).FirstOrDefault();
                // Non-exempt items take their tax from the first tax line matching both line
                // number and item code. If no such line exists, cTax is null and the tax is 0.
                var num = (cItemTrans.EsExento == 0) ? cTax?.MontoOri ?? 0m : 0m;
                // Descrip10 is removed from the description wherever it appears, and the result is
                // cut to 500 characters.
                var text2 = cItemTrans.DescripCompleta.Trim();
                var stringBuilder = new StringBuilder();
                if (cItemTrans.Descrip10.Length > 0)
                {
                    text2 = text2.Replace(cItemTrans.Descrip10, "");
                }
                text2 = Extensiones.stLeft(text2, 500).Trim();
                stringBuilder.Append((text2.Length > 500) ? text2.Substring(500).Trim() : "");
                // The lot number is added on a new line when there is one.
                stringBuilder.Append((cItemTrans.NroLote.Length > 0) ? ("\r\nLote: " + cItemTrans.NroLote) : "");
                // This is the same credential-3 test as the numbering switch in
                // getDatosTransaccion.
                var flag = !string.IsNullOrEmpty(oConfig.oFactElec.Credenciales[3]?.ToUpper()) && oConfig.oFactElec.Credenciales[3].ToUpper() != "NA";
                if (flag)
                {
                    var stringBuilder2 = new StringBuilder();
                    // With numbering on, the info keeps the lot text and then adds each InfoAdd
                    // segment as "\r\nxTAG{n}{text}", with n starting at 2. "Color: Rojo;Talla: M"
                    // gives "\r\nxTAG2Rojo\r\nxTAG3M". Unlike the transaction notes, this runs
                    // without any "xNotas2" check, and an empty InfoAdd still adds "\r\nxTAG2".
                    var value = string.Format("{0}", stringBuilder);
                    var stringBuilder3 = stringBuilder2.Append(value);
                    var num2 = 1;
                    var array = cItemTrans.InfoAdd.Split(new char[]
                    {
                        ';'
                    });
                    foreach (var text3 in array)
                    {
                        num2++;
                        string str;
                        if (text3.IndexOf(':') >= 0)
                        {
                            str = text3.Substring(text3.IndexOf(':') + 1);
                        }
                        else
                        {
                            str = text3;
                        }
                        var str2 = string.Format("\r\nxTAG{0}{1}", num2, str.Trim());
                        stringBuilder2.Append(str2);
                    }
                    // When InfoAdd mentions both "Precio Unitario" and "Total del Item", TotalItem
                    // is added as the next numbered tag.
                    if (cItemTrans.InfoAdd.Contains("Precio Unitario") && cItemTrans.InfoAdd.Contains("Total del Item"))
                    {
                        num2++;
                        var value2 = string.Format("\r\nxTAG{0}{1}", num2, cItemTrans.TotalItem);
                        var stringBuilder4 = stringBuilder2.Append(value2);
                    }
                    stringBuilder = stringBuilder2;
                }
                var unidadesDGI = Datos.getUnidadesDGI(cItemTrans.Unidad);
                // Removes a trailing "_S" (with any whitespace before it) or trailing whitespace,
                // then keeps at most 20 characters. "ABC _S" becomes "ABC".
                var text4 = Regex.Replace(cItemTrans.CodItem, "\\s*_S$|\\s+$", "").stLeft(20);
                // The unit price adds the absolute discount back onto Precio, while precioItem and
                // valorTotal use Precio itself. Cantidad 2, Precio 9, Descuento -1 and tax 1.26
                // give unit price 10, discount 1, item price 18 and total 19.26.
                var item = new Item
                {
                    codigo = text4,
                    descripcion = text2,
                    infoItem = stringBuilder.ToString(),
                    cantidad = cItemTrans.Cantidad.stAuto(),
                    precioUnitario = (cItemTrans.Precio + Math.Abs(cItemTrans.Descuento)).stAuto(),
                    precioItem = (cItemTrans.Cantidad * cItemTrans.Precio).stAuto(),
                    valorTotal = (cItemTrans.Cantidad * cItemTrans.Precio + num).stAuto(),
                    precioUnitarioDescuento = Math.Abs(cItemTrans.Descuento).stAuto(),
                    codigoGTIN = "0",
                    cantGTINCom = "1",
                    codigoGTINInv = "0",
                    cantGTINComInv = "1",
                    tasaITBMS = text,
                    valorITBMS = num.stAuto(),
                    tasaISC = "0.00",
                    valorISC = "0.00",
                    unidadMedida = unidadesDGI,
                    fechaCaducidad = ((cItemTrans.FechaV > new DateTime(2010, 1, 1)) ? cItemTrans.FechaV.ToString("dd/MM/yyyy") : null)
                };
                // For client type 3, a Descrip10 longer than two characters becomes the CPBS code.
                // Its first two characters become the abbreviation, and the unit is the fixed
                // "001".
                if (oTransERP.oClient.TipoCli == 3 & cItemTrans.Descrip10.Length > 2)
                {
                    item.codigoCPBS = cItemTrans.Descrip10;
                    item.codigoCPBSAbrev = cItemTrans.Descrip10.Substring(0, 2);
                    item.unidadMedidaCPBS = "001";
                }
                lItems.Add(item);
            }
            return lItems;
        }

        /// <summary>
        /// Returns a single "Descuento" entry when the amount is positive; otherwise returns null,
        /// so no list is sent.
        /// </summary>
        private static listaDescBonificacion getListaDescBonificacion(decimal montoDescuento)
        {
            if (montoDescuento > 0m)
            {
                var descuentoBonificacion = new DescuentoBonificacion
                {
                    descDescuento = "Descuento",
                    montoDescuento = Extensiones.stDO(montoDescuento)
                };
                var result = new listaDescBonificacion
                {
                    descuentoBonificacion
                };
                return result;
            }
            return null;
        }

        /// <summary>
        /// Builds a one-installment plan. This happens only when the payment forms add up exactly
        /// to the total rounded away from zero, some payment in lPaysAll has TipoIns -4, and there
        /// is exactly one payment form. Otherwise it returns null. Dates 30 days apart give "Plazo
        /// 30 dias".
        /// </summary>
        private static listaPagoPlazo getListaPagoPlazo(cTransERP transERP, listaFormaPago formasPago)
        {
            var listaFormaPago = formasPago;
            var num = Enumerable.Sum(listaFormaPago, (FormaPago c) => Convert.ToDecimal(c.valorCuotaPagada)) - Math.Round(transERP.MtoTotal, 2, MidpointRounding.AwayFromZero);
            var flag = transERP.lPaysAll.Any((cPay c) => c.TipoIns == -4);
            var flag2 = formasPago.Count == 1;
            if ((num == 0m) & flag & flag2)
            {
                var num2 = (transERP.FechaV.Date - transERP.FechaE.Date).Days;
                var item = new pagoPlazo
                {
                    fechaVenceCuota = transERP.FechaV.ToString("yyyy-MM-dd"),
                    valorCuota = Extensiones.stDO(transERP.MtoTotal),
                    infoPagoCuota = string.Format("Plazo {0} dias", num2)
                };
                return new listaPagoPlazo
                {
                    item
                };
            }
            return null;
        }

        /// <summary>
        /// Builds the totals from the transaction amounts and the payment forms. It also derives
        /// the discount, the change and the payment timing.
        /// </summary>
        private static totalesSubTotales getTotalesSubTotales(cTransERP transERP)
        {
            // This is zero with scale 2 (0.00). The tax lines are summed only when MontoImp is
            // positive.
            var num = new decimal(0, 0, 0, false, 2);
            if (transERP.MontoImp > 0m)
            {
                num = Enumerable.Sum(transERP.lItemsTax, (cTax c) => c.MontoOri);
            }
            // The discount is derived as the gap between items, tax and freight and the final
            // total. Items 100, tax 7, freight 5 and total 102 give 10.
            var num2 = transERP.MontoItems + num + transERP.Fletes - transERP.MtoTotal;
            // The payment forms must be built first, because the installment plan checks their
            // count and their sum.
            var listaFormaPago = getListaFormaPago(transERP);
            var listaPagoPlazo = getListaPagoPlazo(transERP, listaFormaPago);
            var num3 = Enumerable.Sum(listaFormaPago, (FormaPago c) => Convert.ToDecimal(c.valorCuotaPagada));
            // Change is the amount received minus the total rounded away from zero, so it is
            // positive only when the forms exceed that total.
            var num4 = num3 - Math.Round(transERP.MtoTotal, 2, MidpointRounding.AwayFromZero);
            var totalesSubTotales = new totalesSubTotales
            {
                totalPrecioNeto = Extensiones.stDO(transERP.MontoItems),
                totalITBMS = Extensiones.stDO(num),
                totalISC = "0.00",
                totalMontoGravado = Extensiones.stDO(num),
                totalDescuento = Extensiones.stDO(num2),
                totalAcarreoCobrado = Extensiones.stDO(transERP.Fletes),
                totalFactura = Extensiones.stDO(transERP.MtoTotal),
                totalValorRecibido = Extensiones.stDO(num3),
                vuelto = Extensiones.stDO(num4),
                tiempoPago = ((listaPagoPlazo != null) ? "2" : "1"),
                nroItems = transERP.lItemsTrans.Count.ToString(),
                totalTodosItems = Extensiones.stDO(transERP.MtoTotal + num2 - transERP.Fletes),
                listaDescBonificacion = getListaDescBonificacion(num2),
                listaFormaPago = listaFormaPago,
                retencion = getRetencion(transERP),
                listaPagoPlazo = listaPagoPlazo
            };
            return totalesSubTotales;
        }

        /// <summary>
        /// Adds forms in a fixed order: credit "1", cash "2", the card breakdown, then a filler.
        /// acum keeps the rounded amounts so they can be compared with the total.
        /// </summary>
        private static listaFormaPago getListaFormaPago(cTransERP transERP)
        {
            var listaFormaPago = new listaFormaPago();
            decimal acum = default(decimal);
            // Pago a crédito
            var credito = Math.Round(transERP.Credito, 2);
            if (credito > 0m)
            {
                acum += credito;
                var formaPago = new FormaPago
                {
                    formaPagoFact = "1",
                    descFormaPago = "",
                    valorCuotaPagada = credito.stDO()
                };
                listaFormaPago.Add(formaPago);
            }
            var efectivo = Math.Round(transERP.CancelE, 2);
            if (efectivo > 0m)
            {
                acum += efectivo;
                var formaPago = new FormaPago
                {
                    formaPagoFact = "2",
                    descFormaPago = "",
                    valorCuotaPagada = efectivo.stDO()
                };
                listaFormaPago.Add(formaPago);
            }
            // Pagos en Tarjeta
            if (transERP.CancelT > 0m)
            {
                var num4 = transERP.CancelT;
                if (transERP.lPays?.Count > 0)
                {
                    var pagoDebito = Math.Round(
                        Enumerable.Where(transERP.lPays, c => c.TipoIns == 1).Select(c => c.PagoMonto).Sum(),
                        2);
                    if (pagoDebito > 0m)
                    {
                        acum += pagoDebito;
                        listaFormaPago.Add(new FormaPago
                        {
                            formaPagoFact = "3",
                            valorCuotaPagada = pagoDebito.stDO()
                        });
                    }
                    var pagoCredito = Math.Round(
                        Enumerable.Where(transERP.lPays, c => c.TipoIns == 2).Select(c => c.PagoMonto).Sum(),
                        2);
                    if (pagoCredito > 0m)
                    {
                        acum += pagoCredito;
                        listaFormaPago.Add(new FormaPago
                        {
                            formaPagoFact = "4",
                            valorCuotaPagada = pagoCredito.stDO()
                        });
                    }
                    var list5 = Enumerable.Where(transERP.lPays, c => c.TipoIns > 2).ToList();
                    foreach (var c2 in list5)
                    {
                        var num8 = Math.Round(c2.PagoMonto, 2);
                        var formaPago2 = new FormaPago
                        {
                            formaPagoFact = "5",
                            descFormaPago = ((c2.IntPDescrip.Length < 10) ? ("PAGO " + c2.IntPDescrip) : c2.IntPDescrip),
                            valorCuotaPagada = num8.stDO()
                        };
                        acum += num8;
                        listaFormaPago.Add(formaPago2);
                    }
                }
                else
                {
                    acum += Math.Round(num4, 2);
                    var formaPago3 = new FormaPago
                    {
                        formaPagoFact = "5",
                        descFormaPago = "PAGO CON TARJETA",
                        valorCuotaPagada = num4.stDO()
                    };
                    listaFormaPago.Add(formaPago3);
                }
            }
            // A "PAGO ALTERNATIVO" entry makes up any shortfall, or is added when the total is
            // zero. Because the forms are rounded half to even and the total away from zero, a
            // total of 50.005 becomes 50.01 against 50.00 paid in cash, which adds a 0.01 filler.
            var num9 = Math.Round(transERP.MtoTotal, 2, MidpointRounding.AwayFromZero);
            if (acum < num9 || transERP.MtoTotal == 0m)
            {
                // Pago alternativos
                var formaPago4 = new FormaPago
                {
                    formaPagoFact = "5",
                    descFormaPago = "PAGO ALTERNATIVO",
                    valorCuotaPagada = (num9 - acum).stDO()
                };
                listaFormaPago.Add(formaPago4);
            }
            return listaFormaPago;
        }

        /// <summary>
        /// Returns one reference with the earlier document's date, sending HaciendaRespuesta as its
        /// CUFE. It is called only when that response is non-empty.
        /// </summary>
        private static listaDocsFiscalReferenciados getDocsFiscalesReferenciados(cTransERP transERP)
        {
            var oReferencia = transERP.oReferencia;
            return new listaDocsFiscalReferenciados
            {
                new docFiscalReferenciado
                {
                    fechaEmisionDocFiscalReferenciado = oReferencia.Fecha.ToString("yyyy-MM-dd"),
                    cufeFEReferenciada = oReferencia.HaciendaRespuesta
                }
            };
        }

        /// <summary>
        /// Uses the first non-null payment whose PagoCod starts with "R", and sends its last
        /// character as the code, so "R2" gives "2". Returns null when lPays is null or nothing
        /// matches.
        /// </summary>
        private static retencion getRetencion(cTransERP transERP)
        {
            var lPays = transERP.lPays;
            if (lPays == null)
            {
                return null;
            }

            return (from c in Enumerable.ToList(Enumerable.Where(lPays, c => c != null)).Where(c => c.PagoCod.StartsWith("R"))
                   select new retencion
                   {
                       codigoRetencion = Extensiones.stRight(c.PagoCod, 1),
                       montoRetencion = Extensiones.stDO(c.PagoMonto)
                   }).FirstOrDefault();
        }

        /// <summary>
        /// Sent only for export clients. The delivery terms are the text after the first colon of
        /// OrdenC, with a default when there is no colon. Currency and port are fixed.
        /// </summary>
        private static datosFacturaExportacion getDatosFacturaExportacion(cTransERP transERP)
        {
            if (transERP.oClient.Clase == "EX")
            {
                var array = transERP.OrdenC.Split(new char[]
                {
                    ':'
                });
                var text = (array.Length > 1) ? array[1] : "Ciudad de panama, panama";
                return new datosFacturaExportacion
                {
                    condicionesEntrega = text,
                    monedaOperExportacion = "USD",
                    puertoEmbarque = "1"
                };
            }
            return null;
        }

        /// <summary>
        /// OrdenC is shared with the export data. The part before the first colon is the order
        /// number, cut to 12 characters, so "PO123:FOB" gives "PO123". Split never returns an empty
        /// array, so for a non-null OrdenC the result is never null.
        /// </summary>
        private static pedidoComercialGlobal getPedidoComercialGlobal(cTransERP transERP)
        {
            var array = transERP.OrdenC.Split(new char[]
            {
                ':'
            });
            pedidoComercialGlobal result;
            if (array.Length == 0)
            {
                result = null;
            }
            else
            {
                var pedidoComercialGlobal = new pedidoComercialGlobal();
                pedidoComercialGlobal.nroPedidoCompraGlobal = array[0].stLeft(12);
                result = pedidoComercialGlobal;
            }
            return result;
        }

        /// <summary>
        /// Resolves the branch code and billing point from credential 2 and the transaction's
        /// branch, then builds each section of the document in turn.
        /// </summary>
        public static DocumentoElectronico getDocumentoElectronico(cCydeTra oCydeTra)
        {
            var oTransERP = oCydeTra.oTransERP;
            var tuple = Func.getSucursalYPuntoFacturacion(oCydeTra.oConfig.oFactElec.Credenciales[2], oTransERP.FELSucursal);
            var item = tuple.Cod;
            var item2 = tuple.PuntoFacturacion;
            var documentoElectronico = new DocumentoElectronico
            {
                codigoSucursalEmisor = item,
                tipoSucursal = "1",
                datosTransaccion = Funciones.getDatosTransaccion(oCydeTra),
                listaItems = Funciones.getListaItems(oCydeTra),
                totalesSubTotales = Funciones.getTotalesSubTotales(oTransERP),
                pedidoComercialGlobal = Funciones.getPedidoComercialGlobal(oTransERP)
            };
            return documentoElectronico;
        }

        /// <summary>
        /// Reads the last three characters as an integer, so "8012" gives 12. Codes shorter than
        /// three characters return 1, and a non-numeric tail makes Convert.ToInt32 throw
        /// FormatException.
        /// </summary>
        internal static int getUltimosTresDigitos(string codigo)
        {
            if (codigo.Length >= 3)
            {
                return Convert.ToInt32(codigo.Substring(codigo.Length - 3, 3));
            }
            return 1;
        }
    }
}
