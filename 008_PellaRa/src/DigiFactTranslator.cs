/*
 * Builds a DigiFact cTransFEL invoice document for Panama from a CydeTra transaction (cCydeTra and
 * its oTransERP). cCydeTraToInterfaceFEL first loads the issuer credentials into the static
 * vmEmiso and then fills each section through private builders: header, seller, buyer, items,
 * totals, payments and additional document info. The header, seller and additional-info builders
 * read vmEmiso, so they only work after the entry point has set it. Items and totals both draw on
 * lItemsTax: items match one tax row per line, while totals add up every row. A non-empty
 * reference HaciendaRespuesta drives two things: the header document type for "D" transactions and
 * the reference block in the additional info.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using PellaRa.DigiFact;
using PellaRa.DGI;
using System.Text.RegularExpressions;

namespace PellaRa
{
    /// <summary>
    /// Esta Clase contiene las traducciones del CydeTra.cCydeTra a la Intrascturct de DigiPAC
    /// </summary>
    class DigiFactTranslator
    {
        /// <summary>
        /// Issuer cached per call by cCydeTraToInterfaceFEL; GetSeller, GetHeader and
        /// GetAdditionalDocumentInfo read it, so two conversions running at once on different
        /// threads would share it.
        /// </summary>
        static Credencial vmEmiso;
        /// <summary>
        /// Entry point: returns one complete cTransFEL per call, with the version taken from
        /// Panama.Version and the country fixed to "PA".
        /// </summary>
        public static PellaRa.DigiFact.cTransFEL cCydeTraToInterfaceFEL(CydeTra.cCydeTra ocTFHKA)
        {
            // Must run before the object initializer below, because GetHeader, GetSeller and
            // GetAdditionalDocumentInfo read vmEmiso while it is being built.
            vmEmiso = Credencial.getCredencial(ocTFHKA);
            CydeTra.cTransERP oFEL = ocTFHKA.oTransERP;

            PellaRa.DigiFact.cTransFEL cdigipac = new PellaRa.DigiFact.cTransFEL()
            {
                Version = Panama.Version,
                CountryCode = "PA",
                Header = GetHeader(ocTFHKA),
                Seller = GetSeller(),
                Buyer = GetBuyer(oFEL),
                Items = GetItems(oFEL),
                Totals = GetTotals(oFEL),
                Payments = GetPayments(oFEL),
                AdditionalDocumentInfo = GetAdditionalDocumentInfo(ocTFHKA)
            };

            return cdigipac;
        }
        /// <summary>
        /// Datos del emisor
        /// </summary>
        /// <returns></returns>
        private static PellaRa.DigiFact.cSeller GetSeller()
        {
            return new PellaRa.DigiFact.cSeller()
            {
                TaxID = vmEmiso.TaxID, //RUC
                TaxIDType = vmEmiso.TaxIDType, //Tipo de RUC
                TaxIDAdditionalInfo = new List<PellaRa.DigiFact.cInfo>()
                    { PellaRa.DigiFact.cInfo.ctr("DV", vmEmiso.DigitoVerificador) }, //DV DEL RUC
                Name = vmEmiso.Name, //NOMBRE O RAZON SOCIAL
                Contact = new PellaRa.DigiFact.cContact()
                {
                    PhoneList = new PellaRa.DigiFact.cPhoneList()
                    {
                        Phone = new List<string>() { vmEmiso.Phone }
                    }
                },
                BranchInfo = new PellaRa.DigiFact.cBranchInfo() //Informacion de la sucursal
                {
                    Code = vmEmiso.Sucursal,
                    AddressInfo = new PellaRa.DigiFact.cAddressInfo()
                    {
                        Address = vmEmiso.Address,
                        City = vmEmiso.City,
                        District = vmEmiso.District,
                        State = vmEmiso.State,
                        Country = "PA"
                    },
                    AdditionalBranchInfo = new List<cInfo>() { 
                        cInfo.ctr("SourceSystemKey", "TotalApp"), cInfo.ctr("CodubicacionPanama", vmEmiso.CodUbi)
                    }
                }
            };
        }

        /// <summary>
        /// Cabecera del Documento
        /// </summary>
        /// <param name="ocTFHKA"></param>
        /// <returns></returns>
        private static cHeader GetHeader(CydeTra.cCydeTra ocTFHKA)
        {
            CydeTra.cTransERP oFEL = ocTFHKA.oTransERP;
            var docType = "";
            var branchCode = "01";
            // The reception point is the document number left-padded with zeros to ten characters,
            // e.g. "1234" becomes "0000001234"; a longer number is kept as is, since PadLeft never
            // truncates.
            var ptoFactDF = oFEL.NumeroD.PadLeft(10, '0');
            // TipoFac "F" picks the type from the client class, and "D" picks it from the presence
            // of a reference. Any other TipoFac leaves both the document type and the branch code
            // empty.
            switch (oFEL.TipoFac)
            {
                case "F":
                    switch (oFEL.oClient.Clase)
                    {
                        case "R":
                            docType = "03"; //FACTURA A CLIENTE REMANENTE
                            branchCode = "02";
                            break;
                        case "F":
                            docType = "05"; //FACTURA A CLIENTE FINAL
                            break;
                        // Clients of any class other than "R" or "F" get type "01" and keep the
                        // default branch "01".
                        default:
                            docType = "01";
                            branchCode = "01";
                            break;
                    }
                    break;
                case "D":
                    // With a null reference or a null HaciendaRespuesta, the lifted comparison is
                    // false and the type is "08"; a reference such as "ABC" gives "04".
                    docType = oFEL.oReferencia?.HaciendaRespuesta?.Length > 0 ? "04" : "08";
                    branchCode = "0000";
                    break;
                default:
                    docType = "";
                    branchCode = "";
                    break;

            }
            // yyMMdd yields six digits (two-digit year, month, day), so Take(9) keeps all of them;
            // that stamp is sent as the EstablishmentType value.
            var fechaStamp = new string(DateTime.Now.ToString("yyMMdd").Take(9).ToArray());
            return new PellaRa.DigiFact.cHeader()
            {
                DocType = docType, //TIPO DE DOCUMENTO
                IssuedDateTime = oFEL.FechaE, 
                AdditionalIssueType = ocTFHKA.oConfig.oFactElec.Testeo ? 2 : 1,
                AdditionalIssueDocInfo = new List<cInfo>() {
                    cInfo.ctr("ServerCode", "01"),
                    cInfo.ctr("ReceptionPoint", ptoFactDF),
                    cInfo.ctr("PtoFacturacionPAC", vmEmiso.PtoFactDF),
                    cInfo.ctr("EstablishmentType", fechaStamp),
                    cInfo.ctr("SucursalCode", branchCode),
                    cInfo.ctr("DocumentoFiscalAsociado", "N"),
                    cInfo.ctr("TipoSerieFiscalAsociado", "N"),
                    cInfo.ctr("TIPO_SERIE", "N"),
                    cInfo.ctr("PuntoFacturacionCYTAVIA", "N"),
                    cInfo.ctr("truncadoFiscal", "N"), cInfo.ctr("ignoreFiscalPreview", "N"), cInfo.ctr("ignoreLimitLinesTicket", "N") }
            };

        }
        /// <summary>
        /// Maps the client to the buyer block, and the client type (TipoCli) decides which identity
        /// rules apply. Location codes are compressed into "state-city-municipality" form.
        /// </summary>
        private static cBuyer GetBuyer(CydeTra.cTransERP oTransERP)
        {
            var serie = "02";
            var taxID = oTransERP.oClient.ID3;
            string digitoVerificador = null;
            // Default ID type: 1 when TipoID3 is 1, otherwise 2; the TipoCli switch below may
            // override it.
            int? taxIDType = oTransERP.oClient.TipoID3 == 1 ? 1 : 2;
            var CiudadCode = 1;

            // Keeps only the last three digits of the city code and parses them, dropping leading
            // zeros, e.g. 10203 gives "203" and then 203. Codes shorter than three characters keep
            // the default 1.
            if (oTransERP.oClient.CiudadCod.ToString().Length >= 3)
                CiudadCode = int.Parse(oTransERP.oClient.CiudadCod.ToString().Substring(oTransERP.oClient.CiudadCod.ToString().Length - 3, 3));
            var MunicipioCode = 1;
            if (oTransERP.oClient.MunicipioCod.ToString().Length >= 3)
            {
                MunicipioCode = int.Parse(oTransERP.oClient.MunicipioCod.ToString().Substring(oTransERP.oClient.MunicipioCod.ToString().Length - 3, 3));
            }
            // Example: EstadoCod 8, CiudadCod 10203 and MunicipioCod 4007 give "8-203-7".
            var DistritoCode = string.Format("{0}-{1}-{2}", oTransERP.oClient.EstadoCod, CiudadCode, MunicipioCode);

            // Address names are taken as follows: state from EstadoDescrip, district from
            // CiudadDescrip and city from MunicipioDescrip.
            var bState = oTransERP.oClient.EstadoDescrip;
            var bDistric = oTransERP.oClient.CiudadDescrip;
            var bCity = oTransERP.oClient.MunicipioDescrip;
            // Types 0 and 4 share serie "01" with a DV. Type 1 replaces the ID with fixed text and
            // type 1, type 2 clears the ID type and district code, and type 3 uses serie "03" with
            // a DV. Any other type keeps serie "02", ID3, the TipoID3-based type and no DV.
            switch (oTransERP.oClient.TipoCli)
            {
                case 0:
                case 4:
                    serie = "01";
                    // The "00" format pads the check digit to two characters, e.g. 7 becomes "07".
                    digitoVerificador = oTransERP.oClient.DigitoVerificador.ToString("00");
                    break;
                case 1:
                    serie = "02";
                    taxIDType = 1;
                    taxID = "CONSUMIDOR FINAL";
                    break;
                case 2:
                    serie = "04";
                    taxIDType = null;
                    taxID = "EXTRANJERO";
                    DistritoCode = null;
                    break;
                case 3:
                    serie = "03";
                    digitoVerificador = oTransERP.oClient.DigitoVerificador.ToString("00");
                    break;
                default:
                    break;
            };
            // A null taxIDType (foreign client) turns into an empty string here, since
            // Nullable<int>.ToString returns "" when it has no value.
            return new PellaRa.DigiFact.cBuyer()
            {
                TaxID = taxID, //TaxID de dcu_client (RUC COLOCAR GUION POR CADA DV, POR TIPO 1,2) del cliente   
                TaxIDType = taxIDType.ToString(),//Tipo de RUC  TaxIDType
                TaxIDAdditionalInfo = new List<PellaRa.DigiFact.cInfo>() { 
                    PellaRa.DigiFact.cInfo.ctr("bClientCodeType", serie), //Serie del cliente
                    PellaRa.DigiFact.cInfo.ctr("DV", digitoVerificador), //DV del cliente
                    PellaRa.DigiFact.cInfo.ctr("CodubicacionPanama", DistritoCode) //Codigo del Distrito
                },
                Name = oTransERP.getClieDescrip, //fdp_customer descripcion
                Contact = new PellaRa.DigiFact.cContact()
                {
                    PhoneList = new PellaRa.DigiFact.cPhoneList()
                    {
                        Phone = new List<string>() { oTransERP.oClient.Telef.Trim() }
                    },
                    EmailList = new PellaRa.DigiFact.cEmailList()
                    {
                        Email = new List<string>() { oTransERP.oClient.Email.Trim() }
                    }
                    ,
                },
                AdditionlInfo = new List<cInfo>() { cInfo.ctr("tipoContribuyente", "PA") },
                AddressInfo = new PellaRa.DigiFact.cAddressInfo()
                {
                    Address = oTransERP.oClient.DirecCompleta,
                    State = bState,
                    District = bDistric,
                    City = bCity,
                    Country = "PA"
                }
            };
        }

        /// <summary>
        /// Detalle del Documento
        /// </summary>
        /// <param name="oTransERP"></param>
        /// <returns></returns>
        private static List<cItem> GetItems(CydeTra.cTransERP oTransERP)
        {
            // Builds one cItem per line of lItemsTrans, in the same order.
            List<cItem> lista = new List<cItem>();
            foreach (var items in oTransERP.lItemsTrans)
            {
                string taxCode = "00";
                // Only VAT types 1 to 3 get their own two-digit code; every other value is sent as
                // "00".
                switch (items.TipoIVA)
                {
                    case 1:
                        taxCode = "01";
                        break;
                    case 2:
                        taxCode = "02";
                        break;
                    case 3:
                        taxCode = "03";
                        break;
                    default:
                        taxCode = "00";
                        break;
                }
                // The tax row is matched on both line number and item code; for a line with no
                // matching row, tax is null.
                var tax = oTransERP.lItemsTax.Where(p => p.NroLinea == items.NroLinea && p.CodItem == items.CodItem).FirstOrDefault();
                // Exempt lines always carry zero tax, whatever the tax row holds, and so does a
                // taxed line with no tax row.
                var ItbmsAmount = items.EsExento == 0 ? tax?.MontoOri ?? 0.0m : 0.0m;

                // The description is trimmed before the replace but not after it, so text left
                // around the removed Descrip10 may keep its spaces.
                var cDescripCompleta = items.DescripCompleta.Trim();
                var cDescripUnidad = items.Descrip10;
                // The family is the first two characters of Descrip10, and only when Descrip10 has
                // more than three characters: "AB12" gives "AB", while "ABC" gives "".
                var cFamilyItem = items.Descrip10.Length > 3 ? items.Descrip10.Substring(0, 2) : "";
                
                // Guarded because string.Replace throws an ArgumentException when the text to
                // remove is empty. Every occurrence is removed, e.g. "AB12 Tornillo" with
                // Descrip10 "AB12" becomes " Tornillo".
                if(items.Descrip10.Length > 0)
                {
                    cDescripCompleta = cDescripCompleta.Replace(items.Descrip10, "");
                }
                // One lookup feeds both UnitOfMeasure and the InformationOfInterestProductType
                // code.
                var unitCode = Datos.getUnidadesDGI(items.Unidad);
                // The CPBS code drops a leading four-digit prefix and its hyphen ("1234-ABC" gives
                // "ABC"); codes without that prefix pass through unchanged.
                cItem item = new PellaRa.DigiFact.cItem()
                {
                    Codes = new List<cInfo>() { 
                        cInfo.ctr("CodigoCPBSAbrev", Regex.Replace(items.CodItem, @"^[0-9]{4}\-","")),
                        cInfo.ctr("InformationOfInterestFamily", cFamilyItem),
                        cInfo.ctr("InformationOfInterestSubFamily", cDescripUnidad), //fdp_factprov
                        cInfo.ctr("InformationOfInterestProductType", unitCode) //fdp_factprov
                    },
                    Description = cDescripCompleta,
                    Qty = items.Cantidad,
                    UnitOfMeasure = unitCode, //fdp_item
                    Price = items.Precio,
                    Taxes = new cTaxes()
                    {
                        Tax = new List<PellaRa.DigiFact.cTax>() { new PellaRa.DigiFact.cTax()
                        {
                            // Line totals add this line's tax: TotalItem 100 with ItbmsAmount 7
                            // gives TotalBTaxes 100 and 107 for the other three totals.
                            Code = taxCode,
                            Description = "ITBMS",
                            Amount = ItbmsAmount
                        } }
                    },
                    Totals = new cTotalsItems()
                    {
                        TotalBTaxes = items.TotalItem, //fdp_itemtran
                        TotalWTaxes = items.TotalItem + ItbmsAmount, //fdp_itemtran
                        SpecificTotal = items.TotalItem + ItbmsAmount, //fdp_itemtran
                        TotalItem = items.TotalItem + ItbmsAmount //fdp_itemtran
                    }
                };
                lista.Add(item);
            }
            return lista;
        }
        private static cTotals GetTotals(CydeTra.cTransERP oTransERP)
        {
            PellaRa.DigiFact.cTotalDiscounts totalDiscounts = null;
            // Tax is summed over every tax row, but only when MontoImp is positive. Unlike
            // GetItems, this sum does not check EsExento.
            decimal itbmsAmount = 0.00m;
            if (oTransERP.MontoImp > 0)
            {
                itbmsAmount = oTransERP.lItemsTax.Sum(p => p.MontoOri);
            }
            // The discount is derived as a gap. For example, MontoItems 100, tax 7 and freight 5
            // against a total of 102 give a discount of 10.
            decimal disCountAmount = oTransERP.MontoItems + itbmsAmount + oTransERP.Fletes - oTransERP.MtoTotal;
            // A zero or negative gap sends no discount block at all (TotalDiscounts stays null).
            if (disCountAmount > 0)
            {
                totalDiscounts = new PellaRa.DigiFact.cTotalDiscounts()
                {
                    Discount = new List<cPayment>() { 
                        new cPayment()
                        {
                            Amount = disCountAmount,
                            Description = "Descuento"
                        }
                    }
                };
            }
        
            // MtoTotal + disCountAmount - Fletes always reduces to MontoItems + itbmsAmount,
            // whatever the sign of the gap. In the example above that is 102 + 10 - 5 = 107.
            return new PellaRa.DigiFact.cTotals() //fdp_fac
            {
                QtyItems = oTransERP.lItemsTrans.Count,
                TotalDiscounts = totalDiscounts,
                GrandTotal = new PellaRa.DigiFact.cGrandTotal()
                {
                    TotalBTaxes = oTransERP.Monto,
                    TotalWTaxes = (oTransERP.MtoTotal + disCountAmount - oTransERP.Fletes),
                    TotalBDiscounts = (oTransERP.MtoTotal + disCountAmount - oTransERP.Fletes),
                    TotalWDiscounts = oTransERP.MtoTotal,
                    InvoiceTotal = oTransERP.MtoTotal
                }
            };
        }
        private static List<cPayment> GetPayments(CydeTra.cTransERP oTransERP)
        {
            // Each payment form returned by the conversion becomes one cPayment, and the order is
            // kept.
            List<cFormaPago> formas = Func.ConvertToPayPan(oTransERP);
            return formas.Select(p => new PellaRa.DigiFact.cPayment()
            {
                Type = p.FormaPago, 
                Description = p.FormaPagoDesc,
                Amount = p.VlrCuota //fdp_fpagotran
            }).ToList();
        }

        /// <summary>
        /// Builds two additional-info entries, in order: the first holds the optional reference to
        /// the original invoice and the order number, and the second holds the notes and the
        /// BER_Nombre entry.
        /// </summary>
        private static cAdditionalDocumentInfo GetAdditionalDocumentInfo(CydeTra.cCydeTra ocTFHKA)
        {
            CydeTra.cTransERP oFEL = ocTFHKA.oTransERP;
            cAditionalData aditionalRefence = null;
            // This uses the same non-empty HaciendaRespuesta test as the header's "04" document
            // type, so the reference data is attached exactly when that type is chosen.
            if (oFEL.oReferencia?.HaciendaRespuesta?.Length > 0)
            {
                aditionalRefence = new cAditionalData()
                {
                    Data = new List<cData>()
                    {
                        new cData()
                        {
                            // The original date is sent as a date only, with a fixed midnight time
                            // and a -05:00 offset appended to the yyyy-MM-dd text.
                            Info = new List<cInfo>()
                            {
                                cInfo.ctr("DocumentoOriginalEmisor", vmEmiso.Name),
                                cInfo.ctr("FechaEmisionOriginal",oFEL.oReferencia.Fecha.ToString("yyyy-MM-dd") + "T00:00:00-05:00"),
                                cInfo.ctr("ReferenceFiscalInvoice",oFEL.oReferencia.HaciendaRespuesta),
                            }
                        }
                    }
                };
            }
            var ocAdditionalDocumentInfo = new cAdditionalDocumentInfo() { AdditionalInfo = new List<cAdditionalInfoBase>() };
            var additional1 = new cAditionalInfoType1()
            {
                AditionalData = aditionalRefence,
                AditionalInfo = new List<cInfo>() { new cInfo() { Name = "DescripFormatoCafePanama", Value = "N" } }
            };
            // Removes a leading three-digit prefix and hyphen, then trims: "001-PO55" gives
            // "PO55". A blank result adds no OrderNumberPanama entry.
            var orden = System.Text.RegularExpressions.Regex.Replace(oFEL.OrdenC, @"^[0-9]{3}-", "").Trim();
            if(orden.Length > 0)
                additional1.AditionalInfo.Add(cInfo.ctr("OrderNumberPanama", orden));
            // The first entry is added before the second, so the reference and order data always
            // come first in AdditionalInfo.
            ocAdditionalDocumentInfo.AdditionalInfo.Add(additional1);
            var additional2 = new cAditionalInfoType2() //fdp_nota
            {
                Code = "IB",
                Type = "DocumentInformationPanama",
                AditionalData = new cAditionalData()
                {
                    Data = new List<cData>()
                    {
                        new cData()
                        {
                            // The note is stored under the same name at both the data level and
                            // the info level.
                            Name = "CommentPriroviaPanama",
                            Info = new List<cInfo>()
                            {
                                new cInfo()
                                {
                                    Name = "CommentPriroviaPanama",
                                    Data = null, Value = oFEL.NotasCompleta.Trim()
                                }
                            }
                        }
                    }
                },
                AditionalInfo = new List<cInfo>() //fdp_variable  BERenom
                {
                    new cInfo()
                    {
                        Name = "BER_Nombre",
                        Value = "null"
                    }
                }            
            };
            ocAdditionalDocumentInfo.AdditionalInfo.Add(additional2);
            return ocAdditionalDocumentInfo;
        }
    }
}
