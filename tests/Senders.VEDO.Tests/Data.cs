/*
 * Builds the documents that the VEDO sender tests send, and clears sender caches between tests.
 * Every amount in Transaction reconciles. The taxed line is 2 × 50 = 100 with 18 of tax and the
 * exempt service line is 50, which gives Monto 150, and 150 + 18 = 168 is MtoTotal and CancelE.
 * Only the number, client id, exchange factor and credentials vary from call to call. ResetStatic
 * overwrites a private static field by reflection; if the field name is wrong, GetField returns
 * null and SetValue throws.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using CydeTra;

namespace Senders.VEDO.Tests
{
    /// <summary>Transactions as 009 hands them to the senders: two lines (taxed and exempt), one tax, a client.</summary>
    static class Data
    {
        public static cCydeTra Transaction(string numeroD, string id3, decimal factor, List<string> credenciales)
        {
            // The levy base TGravableIGTF 10 carries MtoIGTF 0.3, which is 3% of it. The Solrilin
            // tests scale this base by Factor: 10 × 40 = 400, and 10 / 40 = 0.25.
            var trans = new cTransERP
            {
                TipoFac = "FAC",
                NumeroD = numeroD,
                FechaE = new DateTime(2025, 3, 10, 14, 30, 0),
                FechaV = new DateTime(2025, 3, 25),
                Descrip = "Cliente Uno",
                CodVend = "V01",
                DescVend = "Vendedor",
                Notas1 = "Nota de prueba",
                Factor = factor,
                oClient = new cClient { CodClie = "C01", Descrip = "Cliente Uno", ID3 = id3, Email = "cliente@example.com", Telef = "0212-5550101", Direc1 = "Calle 1", Direc2 = "", Direc3 = "" },
                lItemsTrans = new List<cItemTrans>
                {
                    new cItemTrans { NroLinea = 1, CodItem = "P001", Refere = "R001", Descrip1 = "Producto gravado", Cantidad = 2, Precio = 50, TotalItem = 100, MtoTax = 18, CodTaxs = "ITB18", TGravable = 100, MontoImp = 18, TipoIVA = 1, Unidad = "UND" },
                    new cItemTrans { NroLinea = 2, CodItem = "P002", Refere = "R002", Descrip1 = "Servicio exento", Cantidad = 1, Precio = 50, TotalItem = 50, CodTaxs = "EXE", TipoIVA = 0, EsServ = 1, EsExento = 1, Unidad = "UND" },
                },
                lTAXES = new List<cTax> { new cTax { TipoIVA = 1, MtoTax = 18, TGravable = 100, Monto = 18 } },
                lItemsSerials = new List<cItemSerial>(),
                TGravable = 100,
                TExento = 50,
                MontoImp = 18,
                Monto = 150,
                TGravableIGTF = 10,
                MtoIGTF = 0.3m,
                MtoTotal = 168,
                CancelE = 168,
            };
            // The credential list object is stored as given, not copied. A test can therefore
            // change an entry, such as FactorOper, before building the document.
            var config = new cConfig { CodFabricante = "SENDER", oFactElec = new cFacturacionElectronica { Testeo = true, Credenciales = credenciales } };
            return new cCydeTra { oTransERP = trans, oConfig = config };
        }

        /// <summary>Sets a sender's static cache back to its initial value, so each test logs in as it needs.</summary>
        public static void ResetStatic(Type type, string field, object value) =>
            type.GetField(field, BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, value);
    }
}
