/*
 * Tests that TelteVan.CyneNex.Envio.putTransaccion builds an electronic invoice, posts it to a
 * local CyneNexServer and maps the server's reply onto its result object. One server is shared by
 * every test in the class through the fixture, so each test reads the request it just caused with
 * server.On("enviar").Last(). The last credential field pairs a document type with its sequence
 * expiry date, and the tests check which pairing reaches the sent document.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Text;
using EInvoiceStubs;
using Xunit;

namespace Senders.VEDO.Tests
{
    /// <summary>
    /// Starts one CyneNexServer for the whole test class and disposes it after the last test.
    /// </summary>
    public class CyneNexServerFixture : IDisposable
    {
        /// <summary>
        /// The user, password and RNC passed here are the same first three values Cred supplies to
        /// each transaction.
        /// </summary>
        public CyneNexServer Server { get; } = new CyneNexServer(ConfigurationManager.AppSettings["TelteVan.CyneNex.UrlTest"], "usuario-do", "clave-do", "131234567");
        public void Dispose() => Server.Dispose();
    }

    public class CyneNexTests : IClassFixture<CyneNexServerFixture>
    {
        readonly CyneNexServer server;
        public CyneNexTests(CyneNexServerFixture f) => server = f.Server;

        // usuario, clave, RNC, RazonSocial, Direccion, Sucursal, Provincia, Municipio, phones, Correo, Vencimiento
        static List<string> Cred(string vencimiento) => new List<string> { "usuario-do", "clave-do", "131234567", "Emisor SRL", "Av. Principal 1", "Principal", "010000", "010101", "809-555-0101, 809-555-0102", "emisor@example.com", vencimiento };

        [Fact]
        public void SendsECFAndReadsItsStatus()
        {
            // CyneNex.Envio compares no caller key (none is written for it), so any key goes.
            var oRP = TelteVan.CyneNex.Envio.putTransaccion("", Data.Transaction("E310000000001", "101010101", 1, Cred("Usuario_norte:x, 31:31-12-2026")));

            // Last() picks the newest "enviar" request, because earlier tests on the shared server
            // leave theirs recorded too.
            var doc = server.On("enviar").Last().Json["DocumentoElectronico"];
            Assert.Equal("31", (string)doc["Encabezado"]["IdentificacionDocumento"]["TipoDocumento"]);
            // The date comes from the "31:31-12-2026" entry, chosen because the document number
            // E31… gives type 31; the other entry in the string is ignored.
            Assert.Equal("31-12-2026", (string)doc["Encabezado"]["IdentificacionDocumento"]["FechaVencimientoSecuencia"]);
            Assert.Equal("131234567", (string)doc["Encabezado"]["Emisor"]["RNC"]);
            Assert.Equal("101010101", (string)doc["Encabezado"]["Comprador"]["RNC"]);
            // One indicator is expected per item, in the transaction's item order.
            Assert.Equal(new[] { "ITB18", "EXE" }, doc["DetallesItems"].Select(i => (string)i["IndicadorFacturacion"]));
            Assert.False(oRP.EsError, oRP.WSRespuesta);
            Assert.Equal("E310000000001", oRP.HaciendaRespuesta);
            Assert.Equal("Aceptado", oRP.ProveedorRespuesta);
            // XMLBase64Bytes and TransBase64Bytes hold Base64 text, decoded here as UTF-8.
            Assert.Contains("<NCF>E310000000001</NCF>", Encoding.UTF8.GetString(Convert.FromBase64String(oRP.XMLBase64Bytes)));
            Assert.Equal("e-CF E310000000001 RNC 131234567 Total 168.00", Encoding.UTF8.GetString(Convert.FromBase64String(oRP.TransBase64Bytes)));
        }

        [Fact]
        public void ReportsValidationAndStatusRejections()
        {
            // Prefix E99 gives document type 99, which the server rejects with HTTP 400;
            // WSRespuesta joins the status code and the server's validation message with " - ".
            var invalid = TelteVan.CyneNex.Envio.putTransaccion("", Data.Transaction("E990000000001", "101010101", 1, Cred("31:31-12-2026")));
            Assert.True(invalid.EsError);
            Assert.StartsWith("400 - One or more validation errors occurred. {\"TipoDocumento\":", invalid.WSRespuesta);

            // Only a type 32 date is given for a type 31 document, so no expiry date is sent and
            // the server's status check rejects it.
            var rejected = TelteVan.CyneNex.Envio.putTransaccion("", Data.Transaction("E310000000002", "101010101", 1, Cred("32:31-12-2026")));
            Assert.True(rejected.EsError);
            // The rejection is rendered as the status, "<br>", then each error as "code -
            // message".
            Assert.Equal("Rechazado<br>1 - FechaVencimientoSecuencia es requerida", rejected.WSRespuesta);
        }

        [Fact]
        public void CreditNoteWithinThirtyDaysOfItsInvoiceIsIndicatedZero()
        {
            var tf = Data.Transaction("E340000000001", "101010101", 1, Cred("34:31-12-2026"));
            tf.oTransERP.TipoFac = "NotaCredito";
            // A referenced invoice dated five days back falls within thirty days, so
            // IndicadorNotaCredito must be "0".
            tf.oTransERP.oReferencia = new CydeTra.cReferencia { NumeroD = "E310000000001", Fecha = DateTime.Now.AddDays(-5) };
            TelteVan.CyneNex.Envio.putTransaccion("", tf);
            Assert.Equal("0", (string)server.On("enviar").Last().Json["DocumentoElectronico"]["Encabezado"]["IdentificacionDocumento"]["IndicadorNotaCredito"]);
        }
    }
}
