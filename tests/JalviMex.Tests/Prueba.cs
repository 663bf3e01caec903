/*
 * Shared setup for the JalviMex tests. A collection fixture starts three local HTTP servers on
 * loopback ports and disposes them after the collection. A static builder returns a complete
 * invoice document, which each test changes in one field before it calls a sender. Parallel runs
 * are turned off for the assembly, because these tests share the servers and the requests those
 * servers record. The builder's amounts all reconcile, so changing one amount is enough to get a
 * provider to reject the document.
 */
using System;
using System.Collections.Generic;
using CydeTra;
using EInvoiceCO;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace JalviMexTests
{
    /// <summary>The three provider stand-ins on the loopback ports of App.config, shared by all tests.</summary>
    public class StandIns : IDisposable
    {
        /// <summary>
        /// The dates are relative to today, so the SETP range from 1 to 1000 covers documents dated
        /// DateTime.Today, which is the date Prueba.Factura uses, on whatever day the tests run.
        /// </summary>
        public readonly CytaviaStandIn Cytavia = new CytaviaStandIn("http://127.0.0.1:47611/", "tk-empresa", "tk-clave", "900123456",
            new CytaviaStandIn.Numeracion { Prefijo = "SETP", Desde = 1, Hasta = 1000, FechaDesde = DateTime.Today.AddYears(-1), FechaHasta = DateTime.Today.AddYears(1), ClaveTecnica = "fc8eac422eba16e22ffd8c6f94b3f40a" });
        /// <summary>
        /// This token is the first credential that EMisionTests passes.
        /// </summary>
        public readonly EMisionStandIn EMision = new EMisionStandIn("http://127.0.0.1:47612/", "tk-emision");
        /// <summary>
        /// The token and company id are the first two credentials that PropioTests passes.
        /// </summary>
        public readonly PropioStandIn Propio = new PropioStandIn("http://127.0.0.1:47613/", "tk-propio", "empresa1");

        public void Dispose()
        {
            Cytavia.Dispose();
            EMision.Dispose();
            Propio.Dispose();
        }
    }

    /// <summary>
    /// The name must match the Collection attribute on EMisionTests and PropioTests, so both
    /// classes get one StandIns instance and send to the same servers.
    /// </summary>
    [CollectionDefinition("EInvoiceCO")]
    public class EInvoiceCOCollection : ICollectionFixture<StandIns> { }

    static class Prueba
    {
        /// <summary>The key putTransaccion compares against.</summary>
        public static string Clave => FiscalInvoicing.TextResources.GetText();

        /// <summary>
        /// A sale of 2 x 50,000 with 19% VAT (total 119,000) to a NIT client, numbered prefix + nro,
        /// paid by card, with the provider credentials given.
        /// </summary>
        public static cCydeTra Factura(string sPrefijo, int iNro, string sTipoFac, params string[] credenciales)
        {
            // The amounts reconcile. The line is 2 × 50,000 = 100,000, which is Monto, MontoItems
            // and TGravable. The tax is 19% of that, 19,000, in both the header row and the item
            // row. 100,000 + 19,000 = 119,000 is MtoTotal and also the single card payment.
            var oTrans = new cTransERP
            {
                TipoFac = sTipoFac, NumeroD = sPrefijo + iNro, Descrip = "Cliente Prueba SAS", Telef = "6015550100",
                Direc1 = "Calle 1 # 2-3", Monto = 100000, MontoItems = 100000, TGravable = 100000, MontoImp = 19000, MtoTotal = 119000,
                FechaE = DateTime.Today, FechaV = DateTime.Today,
                oCorrelativos = new cCorrelativos { ValueStr = sPrefijo, Desde = 1, Hasta = 1000 },
                oReferencia = new cReferencia(),
                oCompanyData = new cCompanyData { Descrip = "Emisor SAS", idFiscal = "900123456-7" },
                oClient = new cClient
                {
                    ID3 = "800765432", Email = "cliente@correo.example", Telef = "6015550100", TipoCli = 1, CiudadCod = 11001,
                    CiudadDescrip = "Bogotá", EstadoDescrip = "Cundinamarca", ZipCode = "110111",
                    oInfoCol = new cClientInfoCol { TipoIdentificacion = "31", RegimenFiscal = "48", ResponsabilidadesFiscales = "O-13", ActividadEconomica = "4711", DigitoVerificador = 5 }
                },
                lItemsTrans = new List<cItemTrans>
                {
                    new cItemTrans { NroLinea = 1, CodItem = "A1", Descrip1 = "Artículo uno", Cantidad = 2, Precio = 50000, PriceO = 50000, TotalItem = 100000, MontoImp = 19000, Unidad = "94" }
                },
                lTAXES = new List<cTax> { new cTax { CodTaxs = "01", TGravable = 100000, Monto = 19000, MtoTax = 19, EsPorct = 1, TipoIVA = 1 } },
                lItemsTax = new List<cTax> { new cTax { NroLinea = 1, CodItem = "A1", CodTaxs = "01", TGravable = 100000, Monto = 19000, MtoTax = 19, EsPorct = 1, TipoIVA = 1 } },
                lPays = new List<cPay> { new cPay { TipoIns = 2, PagoMonto = 119000, IntPDescrip = "Tarjeta" } },
                lRetenciones = new List<cRetencion>()
            };
            // The number prefix is also the only entry of lPrefijoFEL, and the credentials are
            // copied into a new list in the order given.
            var oConfig = new cConfig
            {
                CodFabricante = "COL-CYTAVIA", idFiscal = "900123456-7", lPrefijoFEL = new List<string> { sPrefijo },
                oFactElec = new cFacturacionElectronica { Testeo = true, TipoRepresentacionGrafica = "S", Credenciales = new List<string>(credenciales) }
            };
            // EMisionTests overwrites oRespProv with the send's result before it asks for the
            // mail.
            return new cCydeTra { oTransERP = oTrans, oConfig = oConfig, oRespProv = cRespProv.ctr() };
        }
    }
}
