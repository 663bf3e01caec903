/*
 * Converts one ERP transaction held by a CydeTra.cCydeTra into a PellaRa.QuanoTro.cTransaccion
 * request object. GetTransaccion wraps the result of GetRequerimiento, which sets the header
 * fields from the transaction and the configuration and then fills each section through one
 * private builder per section. Each builder reads only the cTransERP and returns a new section
 * object or null. The builders share no state, so the order in which GetRequerimiento calls them
 * does not change the result. Amounts are turned into strings through the stDO extension, and
 * codes are fixed strings chosen by switches on ERP fields.
 */
using System.Collections.Generic;
using System.Linq;
using CydeTra.Extensiones;

namespace PellaRa.QuanoTro
{
    /// <summary>
    /// Stateless static mapper: every call builds a fresh object graph from its argument and keeps
    /// nothing between calls.
    /// </summary>
    internal class cArmadoTransaccion
    {
        /// <summary>
        /// Public entry point: the returned transaction carries only the request built by
        /// GetRequerimiento.
        /// </summary>
        public static PellaRa.QuanoTro.cTransaccion GetTransaccion(
            CydeTra.cCydeTra oCydeTra)
        {
            PellaRa.QuanoTro.cTransaccion oTransaccion =
                new PellaRa.QuanoTro.cTransaccion
                {
                    Requerimiento = GetRequerimiento(oCydeTra)
                };

            return oTransaccion;
        }

        /// <summary>
        /// Builds the client section. Identification type, client type, country, address and
        /// location start from defaults and are then overridden by the switch on TipoCli.
        /// </summary>
        private static PellaRa.QuanoTro.cCliente GetCliente(
            CydeTra.cTransERP oTrans)
        {
            CydeTra.cClient oClient = oTrans.oClient;
            string tipoIdentificacion = "02"; 
            string numeroIdentificacion = oTrans.oClient.ID3;
            string digitoVerificador = null;
            // Default client type is "1" when TipoID3 is 1 and "3" otherwise; cases 1 and 2 of the
            // switch below replace it.
            string tipoCliente = 
                oTrans.oClient.TipoID3 == 1 ? "1" : "3"; 
            string direccion = oTrans.oClient.DirecCompleta;
            string codigoPais = "PA"; 
            int codCiudad = 1;

            int codMunicipio = 1;
            // Codes of three or more digits keep only their last three digits, parsed back to an
            // int. For example CiudadCod 8012 gives "012", which is 12. Shorter codes keep the
            // default 1.
            if(!(oClient.CiudadCod.ToString().Length < 3))
            {
                codCiudad = int.Parse(oClient.CiudadCod.ToString().Substring(
                    oClient.CiudadCod.ToString().Length - 3, 3));
            }

            if(!(oClient.MunicipioCod.ToString().Length < 3))
            {
                codMunicipio = int.Parse(oClient.MunicipioCod.ToString().Substring(
                    oClient.MunicipioCod.ToString().Length - 3, 3));
            }

            // Location code in the form "Estado-Ciudad-Municipio". For example EstadoCod 8, city
            // 12 and municipality 3 give "8-12-3".
            string codigoUbicacion = string.Format("{0}-{1}-{2}", 
                oClient.EstadoCod, 
                codCiudad, 
                codMunicipio);

            // Built before the switch so that case 2 can discard it by setting oUbicacion to null.
            PellaRa.QuanoTro.cUbicacion oUbicacion = 
                new PellaRa.QuanoTro.cUbicacion
                {
                    DireccionSAT = new PellaRa.QuanoTro.cDireccionsat
                    {
                        CodigoUbicacion = codigoUbicacion,
                        Provincia = oClient.EstadoDescrip,
                        Canton = oClient.CiudadDescrip,
                        Distrito = oClient.MunicipioDescrip,
                    }
                };

            switch(oTrans.oClient.TipoCli)
            {
                // TipoCli 0 and 4 share a branch and are the only cases, with 3, that send a check
                // digit, formatted to at least two digits (7 becomes "07").
                case 0: 
                case 4:
                    tipoIdentificacion = "01"; 
                    digitoVerificador = oClient.DigitoVerificador.ToString("00"); 
                    break;
                case 1:
                    tipoIdentificacion = "02"; 
                    tipoCliente = "1"; 
                    break;
                // For TipoCli 2 there is no client type and no location, and country and address
                // are split out of DirecCompleta. For example "US;X:12 Main St" gives "US;X" and
                // "12 Main St", and the part before ';' leaves country "US". Without a ':' the
                // address becomes empty.
                case 2:
                    tipoIdentificacion = "05"; 
                    tipoCliente = null;
                    codigoUbicacion = null;
                    oUbicacion = null;
                    string[] partesDireccion = oClient.DirecCompleta.Split(':');
                    codigoPais = partesDireccion.Length > 0 ? partesDireccion[0] : "PA"; 
                    direccion = partesDireccion.Length > 1 ? partesDireccion[1] : ""; 
                    string[] partesPais = codigoPais.Split(';');
                    codigoPais = partesPais.Length > 0 ? partesPais[0] : "PA"; 
                    break;
                case 3:
                    tipoIdentificacion = "03"; 
                    digitoVerificador = oClient.DigitoVerificador.ToString("00"); 
                    break;
                // Any other TipoCli keeps the defaults set above, with no check digit.
                default:
                    break;
            }

            PellaRa.QuanoTro.cCliente oCliente = 
                new PellaRa.QuanoTro.cCliente
                {
                    RazonSocial = oTrans.getClieDescrip,
                    Direccion = direccion,
                    TipoIdentificacion = tipoIdentificacion,
                    NumeroIdentificacion = numeroIdentificacion,
                    TipoCliente = tipoCliente,
                    DigitoVerificador = digitoVerificador,
                    email = oClient.lEmail.ElementAtOrDefault(0),
                    Telefono = oClient.Telef,
                    CodigoPais = codigoPais,
                    Ubicacion = oUbicacion,
                };

            return oCliente;
        }

        /// <summary>
        /// Export details are returned only for clients of class "EXP", with fixed delivery,
        /// currency and port values; every other client gets null and the section stays empty.
        /// </summary>
        private static PellaRa.QuanoTro.cDetalleExportacion GetDetalleExportacion(
            CydeTra.cTransERP oTrans)
        {
            if(oTrans.oClient.Clase == "EXP")
            {
                return new PellaRa.QuanoTro.cDetalleExportacion
                {
                    CondicionEntrega = "CIF", 
                    ValorMonedaExtranjera = "USD", 
                    PuertoEmbarque = "CL-ANTOFAGASTA", 
                };
            }
            else return null;
        }

        /// <summary>
        /// Builds one detail line per item, numbered from 1 in list order, independent of NroLinea,
        /// with tax, product and extra fields taken from the item and its matching tax row.
        /// </summary>
        private static PellaRa.QuanoTro.cDetalles GetDetalles(
            CydeTra.cTransERP oTrans)
        {
            List<PellaRa.QuanoTro.cDetalle> lista = 
                new List<PellaRa.QuanoTro.cDetalle>();


            int linea = 0;
            foreach(CydeTra.cItemTrans oItem in oTrans.lItemsTrans)
            {
                linea += 1;

                string codigoPorcentaje;
                // Maps TipoIVA 1 to 3 to "01" to "03"; any other value, including 0, gives "00".
                // GetImpuestos uses the same mapping.
                switch (oItem.TipoIVA)
                {
                    case 1: codigoPorcentaje = "01"; break;
                    case 2: codigoPorcentaje = "02"; break;
                    case 3: codigoPorcentaje = "03"; break;
                    default: codigoPorcentaje = "00"; break;
                }

                // Matches on both line number and item code; the single '&' evaluates both
                // comparisons. FirstOrDefault yields null when no tax row matches, and such an
                // item is then sent with no tax, as an exempt one.
                CydeTra.cTax oTax = oTrans.lItemsTax
                    .Where(tax => 
                        tax.NroLinea == oItem.NroLinea
                        & tax.CodItem == oItem.CodItem).FirstOrDefault();

                // The Descrip10 text is removed from the trimmed description wherever it appears,
                // since it is sent separately in the extra fields below.
                string descripcion = oItem.DescripCompleta.Trim();
                if(oItem.Descrip10.Length > 0)
                {
                    descripcion = descripcion.Replace(oItem.Descrip10, "");
                }


                PellaRa.QuanoTro.cDetalle oDetalle =
                    new PellaRa.QuanoTro.cDetalle
                    {
                        id = linea.ToString(),
                        Cantidad = oItem.Cantidad.stDO(),
                        Descuento = "0.00",
                        SubTotal = oItem.TotalItem.stDO(),
                        Producto = new PellaRa.QuanoTro.cProducto
                        {
                            Codigo = oItem.CodItem.stSinCaracteresEsp(),
                            Descripcion = descripcion,
                            UnidadMedida = "und",
                            ValorUnitario = oItem.Precio.stDO()
                        }
                    };

                #region impuesto
                // Exempt items (EsExento not 0) always get percentage 0, value 0 and the item
                // total as base. Non-exempt items take MtoTax, TGravable and MontoOri from the tax
                // row. With no matching row they fall back to 0, TotalItem and 0.
                decimal porcentaje = oItem.EsExento == 0 
                    ? oTax?.MtoTax ?? 0.00m : 0.00m;

                decimal baseImponible = oItem.EsExento == 0
                    ? oTax?.TGravable ?? oItem.TotalItem : oItem.TotalItem;

                decimal valor = oItem.EsExento == 0 
                    ? oTax?.MontoOri ?? 0.00m : 0.00m;

                oDetalle.Impuestos = new PellaRa.QuanoTro.cImpuestos
                {
                    Impuesto = new PellaRa.QuanoTro.cImpuesto
                    {
                        CodigoImpuesto = "01",
                        CodigoPorcentaje = codigoPorcentaje,
                        Porcentaje = porcentaje.stDO(),
                        BaseImponible = baseImponible.stDO(),
                        Valor = valor.stDO()
                    }
                };
                #endregion impuesto

                oDetalle.InformacionAdicional = new PellaRa.QuanoTro.cInformacionAdicional
                {
                    Campo = new List<PellaRa.QuanoTro.cCampo>
                    {
                        new PellaRa.QuanoTro.cCampo
                        {
                            // Both extra fields come from Descrip10: the order number uses
                            // stLeft(2) of it and the purchase order uses it whole.
                            id = "1",
                            Descripcion = "NUMERO DE PEDIDO",
                            Valor = oItem.Descrip10.stLeft(2)
                        },
                        new PellaRa.QuanoTro.cCampo
                        {
                            id = "3",
                            Descripcion = "ORDEN DE COMPRA",
                            Valor = oItem.Descrip10
                        },
                    }
                };


                lista.Add(oDetalle);
            }

            PellaRa.QuanoTro.cDetalles oDetalles = new PellaRa.QuanoTro.cDetalles
            {
                Detalle = lista,
            };

            return oDetalles;
        }

        /// <summary>
        /// Always a single payment entry covering the whole transaction total, with the fixed form
        /// code "01" and "CONTADO".
        /// </summary>
        private static PellaRa.QuanoTro.cPagos GetPagos(
            CydeTra.cTransERP oTrans)
        {
            PellaRa.QuanoTro.cPagos oPagos = 
                new PellaRa.QuanoTro.cPagos
                {
                    Pago =  new PellaRa.QuanoTro.cPago
                    {
                        CodigoFormaPago = "01", 
                        Total = oTrans.MtoTotal.stDO(),
                        Plazo = "", 
                        Descripcion = "CONTADO", 
                    }
                };
            return oPagos;
        }

        /// <summary>
        /// Always one installment, sequence "1", for the full total and due on the transaction's
        /// FechaV.
        /// </summary>
        private static PellaRa.QuanoTro.cPlazospagos GetPlazosPago(
            CydeTra.cTransERP oTrans)
        {
            PellaRa.QuanoTro.cPlazospagos oPlazosPago = 
                new PellaRa.QuanoTro.cPlazospagos
                {
                    PlazosPago = new PellaRa.QuanoTro.cPlazospago
                    {
                        Secuencia = "1", 
                        FechaVencimiento = oTrans.FechaV, 
                        ValorCuota = oTrans.MtoTotal.stDO()
                    }
                };
            return oPlazosPago;
        }

        /// <summary>
        /// Adds a field for the notes and one for the general purchase order, each only when its
        /// text is non-empty. When both are empty it returns null instead of an empty list.
        /// </summary>
        private static PellaRa.QuanoTro.cInformacionAdicional GetInformacionAdicional(
            CydeTra.cTransERP oTrans)
        {
            List<PellaRa.QuanoTro.cCampo> lista = 
                new List<PellaRa.QuanoTro.cCampo>();

            if (oTrans.NotasCompleta.Length > 0)
            {
                lista.Add(new PellaRa.QuanoTro.cCampo
                {
                    id = "1",
                    Descripcion = "NOTAS",
                    Valor = oTrans.NotasCompleta,
                });
            }

            if (oTrans.OrdenC.Length > 0)
            {
                lista.Add(new PellaRa.QuanoTro.cCampo
                {
                    id = "1",
                    Descripcion = "ORDEN DE COMPRA GENERAL",
                    Valor = oTrans.OrdenC,
                });
            }

            PellaRa.QuanoTro.cInformacionAdicional oInformacion = 
                lista.Count <= 0 
                ? null 
                : new PellaRa.QuanoTro.cInformacionAdicional
                {
                    Campo = lista
                };

            return oInformacion;
        }

        /// <summary>
        /// Always sent, even when Descuentos is zero.
        /// </summary>
        private static PellaRa.QuanoTro.cDescuentos GetDescuentos(
            CydeTra.cTransERP oTrans)
        {
            PellaRa.QuanoTro.cDescuentos oDescuentos = 
                new PellaRa.QuanoTro.cDescuentos
                {
                    Descuento = new PellaRa.QuanoTro.cDescuento
                    {
                        Descripcion = "MONTO TOTAL DESCUENTO",
                        Total = oTrans.Descuentos.stDO()
                    }
                };

            return oDescuentos;
        }

        /// <summary>
        /// Always returns null, so the request's associated-documents section is left empty.
        /// </summary>
        private static PellaRa.QuanoTro.cDocumentosasociados GetDocumentosAsociados(
            CydeTra.cTransERP oTrans)
        {
            PellaRa.QuanoTro.cDocumentosasociados oDocumentos = null;
            return oDocumentos;
        }

        /// <summary>
        /// Only the first entry of lTAXES becomes the document-level tax, and it takes Monto as its
        /// value. With no taxes, a zero row with code "00" is returned instead of null.
        /// </summary>
        private static PellaRa.QuanoTro.cImpuestos GetImpuestos(
            CydeTra.cTransERP oTrans)
        {
            if (oTrans.lTAXES.Count > 0)
            {
                CydeTra.cTax oTax = oTrans.lTAXES[0];

                string codigoPorcentaje;
                switch (oTax.TipoIVA)
                {
                    case 1: codigoPorcentaje = "01"; break;
                    case 2: codigoPorcentaje = "02"; break;
                    case 3: codigoPorcentaje = "03"; break;
                    default: codigoPorcentaje = "00"; break;
                }

                PellaRa.QuanoTro.cImpuesto oImpuesto = 
                    new PellaRa.QuanoTro.cImpuesto
                    {
                        CodigoImpuesto = "01",
                        CodigoPorcentaje = codigoPorcentaje,
                        Porcentaje = oTax.MtoTax.stDO(),
                        BaseImponible = oTax.TGravable.stDO(),
                        Valor = oTax.Monto.stDO()
                    };
                PellaRa.QuanoTro.cImpuestos oImpuestos = new PellaRa.QuanoTro.cImpuestos
                {
                    Impuesto = oImpuesto
                };
                return oImpuestos;
            }
            else
            {
                PellaRa.QuanoTro.cImpuesto oImpuesto = 
                    new PellaRa.QuanoTro.cImpuesto
                    {
                        CodigoImpuesto = "01",
                        CodigoPorcentaje = "00",
                        Porcentaje = "0.00",
                        BaseImponible = "0.00",
                        Valor = "0.00"
                    };
                PellaRa.QuanoTro.cImpuestos oImpuestos = new PellaRa.QuanoTro.cImpuestos
                {
                    Impuesto = oImpuesto
                };
                return oImpuestos;
            }
        }

        /// <summary>
        /// Always returns null, so the request carries no withholding section.
        /// </summary>
        private static PellaRa.QuanoTro.cRetencion GetRetencion(
            CydeTra.cTransERP oTrans)
        {
            PellaRa.QuanoTro.cRetencion oRetencion = null;
            return oRetencion;
        }

        /// <summary>
        /// Currency is fixed to "PAB". Received and document totals both equal MtoTotal, and the
        /// fields left as "" are sent empty rather than null.
        /// </summary>
        private static PellaRa.QuanoTro.cResumencomprobante GetResumenComprobante(
            CydeTra.cTransERP oTrans)
        {
            PellaRa.QuanoTro.cResumencomprobante oResumen = 
                new PellaRa.QuanoTro.cResumencomprobante
                {
                    CodigoMoneda = "PAB", 
                    TipoCambio = "", 
                    TotalGravado = oTrans.MontoImp.stDO(),
                    TotalITBMS = oTrans.MontoImp.stDO(),
                    TotalISC = "", 
                    TotalAcarreo = "", 
                    TotalSeguro = "", 
                    TotalRecibido = oTrans.MtoTotal.stDO(), 
                    TotalDescuentos = oTrans.Descuentos.stDO(), 
                    TotalComprobante = oTrans.MtoTotal.stDO()
                };
            return oResumen;
        }

        /// <summary>
        /// Chooses the document code from TipoFac and, for "F", from the client class, then fills
        /// the header and every section. Any unlisted TipoFac leaves the code as an empty string.
        /// </summary>
        public static PellaRa.QuanoTro.cRequerimiento GetRequerimiento(
            CydeTra.cCydeTra oCydeTra)
        {
            CydeTra.cTransERP oTrans = oCydeTra.oTransERP;
            CydeTra.cConfig oConfig = oCydeTra.oConfig;

            string codigo;
            string naturalezaOperacion = "01"; 
            string destinoOperacion = "1"; 
            switch(oTrans.TipoFac)
            {
                case "F":
                    switch (oTrans.oClient.Clase)
                    {
                        // An export invoice gets code "03" and is the only case that changes the
                        // operation nature from "01" to "02".
                        case "EXP": 
                            codigo = "03"; 
                            naturalezaOperacion = "02"; 
                            break;
                        case "NDI": 
                            codigo = "19"; 
                            break;
                        default:
                            codigo = "01"; 
                            break;
                    }
                    break;
                case "ND":
                    codigo = "02"; 
                    break;
                case "NC":
                    codigo = "04"; 
                    break;
                case "B":
                    codigo = "09"; 
                    break;
                default:
                    codigo = ""; 
                    break;
            }

            // Destination "3" applies to TipoCli 2, the same client type for which GetCliente
            // drops the location and splits country from the address.
            if(oTrans.oClient.TipoCli == 2)
            {
                destinoOperacion = "3"; 
            }

            PellaRa.QuanoTro.cRequerimiento oRequerimiento = 
                new PellaRa.QuanoTro.cRequerimiento()
            {
                Codigo = codigo,
                NaturalezaOperacion = naturalezaOperacion,
                TipoOperacion = "1",
                DestinoOperacion = destinoOperacion,
                TipoEmision = "01", 
                FechaEmision = oTrans.FechaE,
                RucEmisor = oConfig.oFactElec.Credenciales[2],
                Establecimiento = oConfig.oFactElec.Credenciales[3],
                Punto = "1", 
                NumeroDocumento = oTrans.NumeroD,
                CondicionVenta = "3", 
                TotalSinImpuestos = (oTrans.MtoTotal - oTrans.MontoImp).stDO(),
                TotalConImpuestos = oTrans.MtoTotal.stDO(),
                TipoEnvio = null
            };

            oRequerimiento.ResumenComprobante = GetResumenComprobante(oTrans);

            oRequerimiento.Retencion = GetRetencion(oTrans);

            oRequerimiento.Impuestos = GetImpuestos(oTrans);

            oRequerimiento.DocumentosAsociados = GetDocumentosAsociados(oTrans);

            oRequerimiento.Descuentos = GetDescuentos(oTrans);

            oRequerimiento.Pagos = GetPagos(oTrans);

            oRequerimiento.PlazosPago = GetPlazosPago(oTrans);

            // The client comes from GetCliente, whose TipoCli switch must agree with the
            // destinoOperacion set above for TipoCli 2.
            oRequerimiento.Cliente = GetCliente(oTrans);

            oRequerimiento.Detalles = GetDetalles(oTrans);

            oRequerimiento.DetalleExportacion = GetDetalleExportacion(oTrans);

            oRequerimiento.InformacionAdicional = GetInformacionAdicional(oTrans);

            return oRequerimiento;
        }
    }
}
