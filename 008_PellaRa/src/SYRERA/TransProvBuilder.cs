/*
 * Builds a cTransProv document from the transaction, client and configuration held by a cCydeTra.
 * GetTransProv is the entry point and fills four parts: GetDGen for general data, GetItems for the
 * lines, GetTot for the totals and GetExtra for extra data. GetDGen in turn calls GetEmis,
 * GetDatRec and GetDFRef, and GetExtra calls GetNotification, which calls GetAttachments and
 * GetChannels. Every method is static and keeps no state, so each call builds new objects from
 * oTransERP, its oClient and oConfig.oFactElec.Credenciales. The Credenciales list must hold at
 * least seven entries, because indices 1 through 6 are read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using A;

namespace PellaRa.SYRERA
{
    internal class TransProvBuilder
    {
        /// <summary>
        /// Returns a new instance with all four attachment flags turned on, so each notification
        /// requests every attachment kind.
        /// </summary>
        public static SYRERA.cDAttachments GetAttachments()
        {
            SYRERA.cDAttachments cDAttachments = new SYRERA.cDAttachments();
            cDAttachments.dResponseAuthXML = true;
            cDAttachments.dResponseXML = true;
            cDAttachments.dCFe = true;
            cDAttachments.dCAFE = true;
            return cDAttachments;
        }

        /// <summary>
        /// Builds three channels. The first and third each get one receiver whose Phone comes from
        /// the same string lookup. The middle one gets the client's Email and Descrip. The client
        /// is reached through oTransERP.oClient, so both must be non-null here.
        /// </summary>
        public static List<SYRERA.cDChannels> GetChannels(CydeTra.cCydeTra oCydeTra)
        {
            CydeTra.cClient client = oCydeTra.oTransERP.oClient;
            return new List<SYRERA.cDChannels>
            {
                new SYRERA.cDChannels
                {
                    dChannelName = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3280),
                    dReceivers = new SYRERA.cDReceivers
                    {
                        dReceiversList = new List<SYRERA.cDReceiversList>
                        {
                            new SYRERA.cDReceiversList
                            {
                                Phone = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3297)
                            }
                        }
                    }
                },
                new SYRERA.cDChannels
                {
                    dChannelName = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3306),
                    dReceivers = new SYRERA.cDReceivers
                    {
                        dReceiversList = new List<SYRERA.cDReceiversList>
                        {
                            new SYRERA.cDReceiversList
                            {
                                Email = client.Email,
                                Name = client.Descrip
                            }
                        }
                    }
                },
                new SYRERA.cDChannels
                {
                    dChannelName = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3317),
                    dReceivers = new SYRERA.cDReceivers
                    {
                        dReceiversList = new List<SYRERA.cDReceiversList>
                        {
                            new SYRERA.cDReceiversList
                            {
                                Phone = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3297)
                            }
                        }
                    }
                }
            };
        }

        /// <summary>
        /// Fills the general data block. iDoc and iDest are chosen from TipoFac, the client's Clase
        /// and the reference, and the later gDFRef and gFExp parts depend on those choices.
        /// </summary>
        public static SYRERA.cDGen GetDGen(CydeTra.cCydeTra oCydeTra)
        {
            CydeTra.cTransERP trans = oCydeTra.oTransERP;
            SYRERA.cDGen cDGen = new SYRERA.cDGen();
            // The Testeo flag picks one of two environment strings, one for testing and one for
            // the other case.
            cDGen.iAmb = (oCydeTra.oConfig.oFactElec.Testeo ? c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(613) : c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610));
            cDGen.iTpEmis = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(224);
            string iDoc;
            // Keeps this default unless the first Clase branch below replaces it.
            string dest = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610);
            string tipoFac = trans.TipoFac;
            // Two levels of choice. For one TipoFac value, the client's Clase selects one of three
            // document codes, and only the first Clase also changes dest. For a second TipoFac
            // value, the code depends on whether a reference with a non-empty HaciendaRespuesta
            // exists. Any other TipoFac leaves iDoc empty.
            if (tipoFac == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(616))
            {
                string clase = trans.oClient.Clase;
                if (clase == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3030))
                {
                    iDoc = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(239);
                    dest = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(613);
                }
                else if (clase == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3272))
                    iDoc = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(249);
                else
                    iDoc = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(224);
            }
            else if (tipoFac == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3263))
                iDoc = ((trans.oReferencia != null && !string.IsNullOrEmpty(trans.oReferencia.HaciendaRespuesta)) ? c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(244) : c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(619));
            else
                iDoc = "";
            cDGen.iDoc = iDoc;
            // Pads the document number on the left to ten characters, for example "123" becomes
            // "0000000123". A longer number is not cut, and a null NumeroD throws.
            cDGen.dNroDF = (trans.NumeroD).PadLeft(10, '0');
            // Calls the same helper, with the same Credenciales[5] and FELSucursal, that GetEmis
            // uses for dSucEm. The point of sale and the branch code therefore come from one
            // lookup.
            cDGen.dPtoFacDF = (PellaRa.Func.getSucursalYPuntoFacturacion(oCydeTra.oConfig.oFactElec.Credenciales[5], oCydeTra.oTransERP.FELSucursal)).PuntoFacturacion;
            // Uses the same number padded to nine characters, for example "123" becomes
            // "000000123". A number of ten or more digits is longer than nine here.
            cDGen.dSeg = (trans.NumeroD).PadLeft(9, '0');
            // Uses the same format string as dFechaDFRef in GetDFRef.
            cDGen.dFechaEm = trans.FechaE.ToString(c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3363));
            // The departure date is always sent empty.
            cDGen.dFechaSalida = new DateTime?();
            cDGen.iNatOp = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(224);
            cDGen.iTipoOp = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610);
            cDGen.iDest = dest;
            cDGen.iFormCAFE = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3408);
            cDGen.iEntCAFE = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3408);
            cDGen.dEnvFE = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(613);
            cDGen.iProGen = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(613);
            cDGen.iTipoTranVenta = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610);
            // The issuer block comes only from configuration and the branch. The receiver block on
            // the next line comes from the client.
            cDGen.gEmis = GetEmis(oCydeTra);
            cDGen.gDatRec = GetDatRec(oCydeTra);
            // Like the iDoc choice above, this treats a null HaciendaRespuesta as empty, so such
            // a reference gets no gDFRef. The
            // non-short-circuit & also evaluates the TipoFac comparison every time.
            cDGen.gDFRef = ((trans.TipoFac == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3263)) & (trans.oReferencia != null && !string.IsNullOrEmpty(trans.oReferencia.HaciendaRespuesta))) ? GetDFRef(trans) : null;
            // The export block is built only when iDoc equals the code assigned in the Clase
            // branch that also sets dest. Its total amount is MtoTotal formatted with stAuto.
            cDGen.gFExp = ((iDoc == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(239)) ? new SYRERA.cGFExp
            {
                cCondEntr = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3324),
                cMoneda = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3256),
                dCambio = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(601),
                dVTotEst = CydeTra.Extensiones.Extensiones.stAuto(trans.MtoTotal),
                dPuertoEmbarq = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3331)
            } : null);
            return cDGen;
        }

        /// <summary>
        /// Builds the receiver block. Defaults are set first, then the TipoCli switch changes them,
        /// then the Clase check can replace the tax ID and location parts with a foreign ID.
        /// </summary>
        public static SYRERA.cGDatRec GetDatRec(CydeTra.cCydeTra oCydeTra)
        {
            CydeTra.cTransERP trans = oCydeTra.oTransERP;
            CydeTra.cClient client = trans.oClient;
            string tipoRec = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(234);
            string dv = null;
            // When TipoID3 is 1 this picks one string, and any other value picks the other. Case 1
            // of the switch below overrides it, and case 2 clears it.
            string tipoRuc = (client.TipoID3 == 1) ? c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610) : c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(613);
            string dDirecRec = client.DirecCompleta;
            string cPaisRec = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(940);
            SYRERA.cGIdExt gIdExt = null;
            // Takes the last three characters of the code's text form, so 8012 gives "012", which
            // is 12. Codes shorter than three characters keep 1. int.Parse throws if those
            // characters are not a number.
            int ciudad = 1;
            if (client.CiudadCod.ToString().Length >= 3)
            {
                ciudad = int.Parse(client.CiudadCod.ToString().Substring(client.CiudadCod.ToString().Length - 3, 3));
            }
            int municipio = 1;
            if (client.MunicipioCod.ToString().Length >= 3)
            {
                municipio = int.Parse(client.MunicipioCod.ToString().Substring(client.MunicipioCod.ToString().Length - 3, 3));
            }
            // The location code combines EstadoCod with the two trimmed numbers through a format
            // string.
            string dCodUbi = string.Format(c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(912), client.EstadoCod, ciudad, municipio);
            // TipoCli 0 and 4 share a branch that sets a check digit. Case 1 sets both tipoRec and
            // tipoRuc. Case 2 clears the RUC type and the location code. Case 3 sets the check
            // digit with another type. Any other value keeps the defaults, with dv left null.
            switch (client.TipoCli)
            {
                case 0:
                case 4:
                    tipoRec = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(224);
                    // DigitoVerificador is formatted with a format string. Cases 0, 3 and 4 are
                    // the only ones that set dv.
                    dv = client.DigitoVerificador.ToString(c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(935));
                    break;
                case 1:
                    tipoRec = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(234);
                    tipoRuc = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610);
                    break;
                case 2:
                    tipoRec = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(244);
                    tipoRuc = null;
                    dCodUbi = null;
                    break;
                case 3:
                    tipoRec = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(239);
                    dv = client.DigitoVerificador.ToString(c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(935));
                    break;
            }
            // dRuc always takes ID3, while dTipoRuc and dDV show the choices made in the switch.
            SYRERA.cGRuc gRucRec = new SYRERA.cGRuc
            {
                dTipoRuc = tipoRuc,
                dRuc = client.ID3,
                dDV = dv
            };
            SYRERA.cGUbi gUbiRec = new SYRERA.cGUbi
            {
                dCodUbi = dCodUbi,
                dCorreg = client.MunicipioDescrip,
                dDistr = client.CiudadDescrip,
                dProv = client.EstadoDescrip
            };
            // For the foreign Clase, DirecCompleta is read as country, then ':', then address. For
            // example, "AB;x:Street 1" gives "AB;x" and "Street 1", and the later split on ';'
            // reduces the country to "AB". Split always returns at least one element, so the first
            // fallback cannot apply. Text after a second ':' is dropped, and a null DirecCompleta
            // throws.
            if (client.Clase == c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3030))
            {
                char[] separator = new char[] { ':' };
                string[] array = client.DirecCompleta.Split(separator);
                cPaisRec = ((array.Length > 0) ? array[0] : c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(940));
                dDirecRec = ((array.Length > 1) ? array[1] : c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(2999));
                char[] separator2 = new char[] { ';' };
                array = cPaisRec.Split(separator2);
                cPaisRec = ((array.Length > 0) ? array[0] : c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(940));
                // A foreign receiver sends no RUC or location. gIdExt carries ID3 and the parsed
                // country instead, while tipoRec from the switch is kept.
                gUbiRec = null;
                gRucRec = null;
                gIdExt = new SYRERA.cGIdExt
                {
                    dIdExt = client.ID3,
                    dPaisExt = cPaisRec
                };
            }
            // The name comes from the transaction, not from the client record. Branch,
            // coordinates, country description, phone and email are always null.
            SYRERA.cGDatRec cGDatRec = new SYRERA.cGDatRec();
            cGDatRec.iTipoRec = tipoRec;
            cGDatRec.dNombRec = trans.getClieDescrip;
            cGDatRec.dSucRec = null;
            cGDatRec.dCoordRec = null;
            cGDatRec.dDirecRec = dDirecRec;
            cGDatRec.cPaisRec = cPaisRec;
            cGDatRec.dPaisRecDesc = null;
            cGDatRec.gRucRec = gRucRec;
            cGDatRec.gUbiRec = gUbiRec;
            cGDatRec.dTfnRec = null;
            cGDatRec.dCorElectRec = null;
            cGDatRec.gIdExt = gIdExt;
            return cGDatRec;
        }

        /// <summary>
        /// Expects oReferencia to be non-null. GetDGen calls this only after checking that
        /// HaciendaRespuesta is non-empty, and a direct call with no reference throws. The
        /// referenced issuer fields are empty strings, not null.
        /// </summary>
        public static SYRERA.cGDFRef GetDFRef(CydeTra.cTransERP oTransERP)
        {
            CydeTra.cReferencia referencia = oTransERP.oReferencia;
            return new SYRERA.cGDFRef
            {
                dCufeRef = referencia.HaciendaRespuesta,
                dNroFacPap = null,
                dNroFacIE = null,
                dFechaDFRef = oTransERP.oReferencia.Fecha.ToString(c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3363)),
                gRucEmDFRef = new SYRERA.cGRucEmDFRef
                {
                    dTipoRuc = "",
                    dRuc = "",
                    dDv = ""
                },
                dNombEmRef = ""
            };
        }

        /// <summary>
        /// Credenciales[2] is split on '.' into type, number and check digit. For example,
        /// "1.234.5" gives "1", "234" and "5", and "1.234" gives an empty dv. ElementAtOrDefault
        /// returns null past the end, which ?? turns into "". Any parts after the third are
        /// ignored.
        /// </summary>
        public static SYRERA.cGEmis GetEmis(CydeTra.cCydeTra oCydeTra)
        {
            List<string> credenciales = oCydeTra.oConfig.oFactElec.Credenciales;
            string[] rucParts = credenciales[2].Split('.');
            string tipoRuc = rucParts.ElementAtOrDefault(0) ?? "";
            string ruc = rucParts.ElementAtOrDefault(1) ?? "";
            string dv = rucParts.ElementAtOrDefault(2) ?? "";
            return new SYRERA.cGEmis
            {
                dNombEm = credenciales[3],
                dSucEm = (PellaRa.Func.getSucursalYPuntoFacturacion(credenciales[5], oCydeTra.oTransERP.FELSucursal)).Cod,
                dCoordEm = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3455),
                dDirecEm = credenciales[4],
                gRucEmi = new SYRERA.cGRuc
                {
                    dTipoRuc = tipoRuc,
                    dRuc = ruc,
                    dDV = dv
                },
                gUbiEm = new SYRERA.cGUbi
                {
                    dCodUbi = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3411),
                    dCorreg = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(3424),
                    dDistr = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(728),
                    dProv = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(728)
                },
                dTfnEm = credenciales[6],
                dCorElectEmi = null,
                gExtra = null
            };
        }

        /// <summary>
        /// Reads the company code from Credenciales[1], turns validations off and attaches the
        /// notification settings.
        /// </summary>
        public static SYRERA.cGExtra GetExtra(CydeTra.cCydeTra oCydeTra)
        {
            string companyCode = oCydeTra.oConfig.oFactElec.Credenciales[1];
            return new SYRERA.cGExtra
            {
                gCompanyCode = companyCode,
                isValidationsOn = false,
                gNotification = GetNotification(oCydeTra)
            };
        }

        /// <summary>
        /// Makes one cGItem for each entry of lItemsTrans, in list order. num gives a sequence
        /// number starting at 1, formatted with a format string.
        /// </summary>
        public static List<SYRERA.cGItem> GetItems(CydeTra.cTransERP oTransERP)
        {
            List<SYRERA.cGItem> list = new List<SYRERA.cGItem>();
            int num = 0;
            foreach (CydeTra.cItemTrans item in oTransERP.lItemsTrans)
            {
                num++;
                string text = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(935);
                // TipoIVA 1, 2 and 3 map to their own rate strings. Every other value uses the
                // same string as the initial value.
                switch (item.TipoIVA)
                {
                    case 1:
                        text = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(224);
                        break;
                    case 2:
                        text = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(234);
                        break;
                    case 3:
                        text = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(239);
                        break;
                    default:
                        text = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(935);
                        break;
                }
                // The non-short-circuit & evaluates both comparisons. If several tax rows share
                // the NroLinea and CodItem, the first one wins.
                CydeTra.cTax tax = oTransERP.lItemsTax.Where(t => t.NroLinea == item.NroLinea & t.CodItem == item.CodItem).FirstOrDefault();
                // tax is null when no lItemsTax entry has the same NroLinea and CodItem, so a
                // non-exempt item without a matching tax row reports zero tax, as exempt items,
                // which never read it, do.
                decimal montoOri = (item.EsExento == 0) ? tax?.MontoOri ?? decimal.Zero : decimal.Zero;
                // Trims the full description, then removes every occurrence of Descrip10. For
                // example, "ABC 123 Widget" with "123" becomes "ABC  Widget", and the double space
                // stays because the trim ran first. The length check matters because Replace
                // throws on an empty old value.
                string text2 = item.DescripCompleta.Trim();
                if (item.Descrip10.Length > 0)
                {
                    text2 = text2.Replace(item.Descrip10, "");
                }
                SYRERA.cGItem cGItem = new SYRERA.cGItem
                {
                    dSecItem = num.ToString(c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(486)),
                    dDescProd = text2,
                    dCodProd = item.CodItem,
                    dCantCodInt = CydeTra.Extensiones.Extensiones.stAuto(item.Cantidad),
                    gPrecios = new SYRERA.cGPrecios
                    {
                        dPrUnit = CydeTra.Extensiones.Extensiones.stAuto(item.Precio),
                        dPrItem = CydeTra.Extensiones.Extensiones.stAuto(item.TotalItem),
                        dValTotItem = CydeTra.Extensiones.Extensiones.stAuto(item.TotalItem + montoOri)
                    },
                    gITBMSItem = new SYRERA.cGITBMSItem
                    {
                        dTasaITBMS = text,
                        dValITBMS = CydeTra.Extensiones.Extensiones.stAuto(montoOri)
                    }
                };
                // For TipoCli 3 with a Descrip10 longer than two characters, the first two
                // characters become dCodCPBSabr and the whole value becomes dCodCPBScmp. For
                // example, "1234" gives "12". Other lines leave both fields unset.
                if (oTransERP.oClient.TipoCli == 3 & item.Descrip10.Length > 2)
                {
                    cGItem.dCodCPBSabr = item.Descrip10.Substring(0, 2);
                    cGItem.dCodCPBScmp = item.Descrip10;
                }
                list.Add(cGItem);
            }
            return list;
        }

        /// <summary>
        /// Combines GetAttachments and GetChannels. It is called only from GetExtra.
        /// </summary>
        public static SYRERA.cGNotification GetNotification(CydeTra.cCydeTra oCydeTra)
        {
            return new SYRERA.cGNotification
            {
                dAttachments = GetAttachments(),
                dChannels = GetChannels(oCydeTra)
            };
        }

        /// <summary>
        /// Computes the totals. The tax is summed only when MontoImp is positive, and the discount
        /// is derived as the gap between the item amount plus tax and the final total.
        /// </summary>
        public static SYRERA.cGTot GetTot(CydeTra.cTransERP oTransERP)
        {
            // Zero with scale 2, that is 0.00, is used when MontoImp is not positive, even if tax
            // rows exist.
            decimal d = new decimal(0, 0, 0, false, 2);
            if (oTransERP.MontoImp > decimal.Zero)
            {
                // Sums MontoOri over all tax rows, not only the rows matched to items in GetItems.
                d = oTransERP.lItemsTax.Sum(t => t.MontoOri);
            }
            // A single payment form covers the whole MtoTotal.
            List<SYRERA.cGFormaPago> formasPago = new List<SYRERA.cGFormaPago>  { new SYRERA.cGFormaPago
                {
                    iFormaPago = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(186),
                    dFormaPagoDesc = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(381),
                    dVlrCuota = CydeTra.Extensiones.Extensiones.stDO(oTransERP.MtoTotal)
                } };
            // For example, MontoItems 100, tax 7 and MtoTotal 102 give a discount of 5, which
            // becomes one gDescBonif entry. When the result is zero or negative, gDescBonif stays
            // null, but dTotDesc below still shows that value.
            decimal num = oTransERP.MontoItems + d - oTransERP.MtoTotal;
            List<SYRERA.cGDescBonif> descuentos = null;
            if (num > decimal.Zero)
            {
                descuentos = new List<SYRERA.cGDescBonif> { new SYRERA.cGDescBonif
                    {
                        dDetalDesc = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(952),
                        dValDesc = CydeTra.Extensiones.Extensiones.stDO(num)
                    } };
            }
            return new SYRERA.cGTot
            {
                dTotNeto = CydeTra.Extensiones.Extensiones.stDO(oTransERP.Monto),
                dTotITBMS = CydeTra.Extensiones.Extensiones.stDO(d),
                dTotGravado = CydeTra.Extensiones.Extensiones.stDO(d),
                dTotDesc = CydeTra.Extensiones.Extensiones.stDO(num),
                dVTot = CydeTra.Extensiones.Extensiones.stDO(oTransERP.MtoTotal),
                dTotRec = CydeTra.Extensiones.Extensiones.stDO(oTransERP.MtoTotal),
                iPzPag = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(610),
                dNroItems = oTransERP.lItemsTrans.Count.ToString(),
                dVTotItems = CydeTra.Extensiones.Extensiones.stDO(oTransERP.MtoTotal + num),
                gFormaPago = formasPago,
                gDescBonif = descuentos
            };
        }

        /// <summary>
        /// The entry point. It reads oTransERP once and passes it to GetItems and GetTot, while the
        /// other builders take the whole cCydeTra because they also need configuration. No part
        /// reads another part's result.
        /// </summary>
        public static SYRERA.cTransProv GetTransProv(CydeTra.cCydeTra oCydeTra)
        {
            CydeTra.cTransERP trans = oCydeTra.oTransERP;
            return new SYRERA.cTransProv
            {
                dVerForm = c3054052135dc0ce643b4daff2e375962.c3fa3d0e5e9659f9f76f2d8a3f2a7f6b8(601),
                dGen = GetDGen(oCydeTra),
                gItem = GetItems(trans),
                gTot = GetTot(trans),
                gExtra = GetExtra(oCydeTra)
            };
        }
    }
}
