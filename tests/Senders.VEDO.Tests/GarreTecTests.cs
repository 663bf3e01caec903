/*
 * Tests for two GarreTec senders, TFVeImpD and Solrilin, each against its own local server. A
 * class fixture starts each server at the URL taken from appSettings, with the user and password
 * the server accepts. xUnit creates a new class instance per test, and the constructor clears the
 * sender's static login cache through Data.ResetStatic. As a result, every test starts with no
 * cached token, and its login count can be predicted. Documents from Data.Transaction go through
 * putTransaccion with DefaultText.LookupText() as the key. The tests then check the server's
 * recorded requests by route through On, the number of logins, and the returned response.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Text;
using EInvoiceStubs;
using FiscalBridge;
using Xunit;

namespace Senders.VEDO.Tests
{
    public class TFVeImpDServerFixture : IDisposable
    {
        /// <summary>
        /// Reading the URL from the same appSettings key the sender uses makes both agree on the
        /// address. The user and password must match the first two entries of Cred for a login to
        /// succeed.
        /// </summary>
        public TFVeImpDServer Server { get; } = new TFVeImpDServer(ConfigurationManager.AppSettings["GarreTec.TFVeImpD.UrlTest"], "usuario-ve", "clave-ve");
        public void Dispose() => Server.Dispose();
    }

    public class TFVeImpDTests : IClassFixture<TFVeImpDServerFixture>
    {
        readonly TFVeImpDServer server;
        public TFVeImpDTests(TFVeImpDServerFixture f)
        {
            server = f.Server;
            // Runs before every test, because xUnit creates a new test-class instance for each
            // one.
            Data.ResetStatic(typeof(GarreTec.TFVeImpD.Envio), "oResAuth", new GarreTec.TFVeImpD.cRespWSAutenticacion());
        }

        // usuario, clave, correo, adicional1-6, FactorOper, serie, codItem
        static List<string> Cred(string clave) => new List<string> { "usuario-ve", clave, "", "a1", "a2", "a3", "a4", "a5", "a6", "", "B", "C" };

        [Fact]
        public void SendsDocumentAndFetchesRepresentation()
        {
            var oRP = GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00001001", "J-12345678-9", 1, Cred("clave-ve")));

            // On returns the recorded requests for a route; Last is the request made by this
            // test's send.
            var sent = server.On("enviar").Last();
            Assert.StartsWith("Bearer ", sent.Authorization);
            Assert.Equal("00001001", (string)sent.Json["documentoElectronico"]["encabezado"]["identificacionDocumento"]["numeroDocumento"]);
            Assert.Equal("P001", (string)sent.Json["documentoElectronico"]["detallesItems"][0]["codigoPLU"]);
            // "118.00" is the taxed line's 100 plus its 18 of tax, formatted with two decimals.
            Assert.Equal("118.00", (string)sent.Json["documentoElectronico"]["detallesItems"][0]["valorTotalItem"]);
            Assert.False(oRP.EsError, oRP.WSRespuesta);
            // The control number must be "00-" followed by eight digits, and it must reappear in
            // ProveedorRespuesta and in the decoded representation.
            Assert.Matches(@"^00-\d{8}$", oRP.HaciendaRespuesta);
            Assert.Equal("Autorizado " + oRP.HaciendaRespuesta, oRP.ProveedorRespuesta);
            Assert.Contains("Control " + oRP.HaciendaRespuesta, Encoding.UTF8.GetString(Convert.FromBase64String(oRP.TransBase64Bytes)));

            // A FactorOper holding both markers: the items keep the operation amounts at rate 1, as the header totals do.
            var marker = typeof(DefaultText).Assembly.GetType("FiscalBridge.StringTable").GetMethod("ReadPackedString");
            var cred = Cred("clave-ve");
            cred[9] = (string)marker.Invoke(null, new object[] { 447 }) + (string)marker.Invoke(null, new object[] { 450 });
            // With Factor 4, the expected precioItem is still "100.00", not 4 times that.
            GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00001002", "J-12345678-9", 4, cred));
            Assert.Equal("100.00", (string)server.On("enviar").Last().Json["documentoElectronico"]["detallesItems"][0]["precioItem"]);
        }

        [Fact]
        public void ReusesTokenUntilItExpiresOrCredentialsChange()
        {
            // The server counts logins for the whole class, so the test measures the increase from
            // this starting value.
            int logins = server.On("autenticacion").Count;
            GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00002001", "J-12345678-9", 1, Cred("clave-ve")));
            // The second send with the same credentials must reuse the cached token, so only one
            // login is added for both sends.
            var second = GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00002002", "J-12345678-9", 1, Cred("clave-ve")));
            Assert.False(second.EsError, second.WSRespuesta);
            Assert.Equal(logins + 1, server.On("autenticacion").Count);

            // A different password must force a new login. The server refuses it, and its message
            // is returned in WSRespuesta.
            var refused = GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00002003", "J-12345678-9", 1, Cred("otra-clave")));
            Assert.Equal(logins + 2, server.On("autenticacion").Count);
            Assert.Equal("ERROR: Autenticación falló: TEST - Usuario o clave inválidos", refused.WSRespuesta);

            // A cached token that has expired is not sent: the sender logs in again.
            Data.ResetStatic(typeof(GarreTec.TFVeImpD.Envio), "oResAuth", new GarreTec.TFVeImpD.cRespWSAutenticacion { codigo = 200, token = "vencido", expiracion = DateTime.Now.AddMinutes(-5), usuario = "usuario-ve", clave = "clave-ve" });
            var expired = GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00002004", "J-12345678-9", 1, Cred("clave-ve")));
            Assert.False(expired.EsError, expired.WSRespuesta);
            Assert.Equal(logins + 3, server.On("autenticacion").Count);
        }

        [Fact]
        public void ReportsProviderValidations()
        {
            GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00003001", "J-12345678-9", 1, Cred("clave-ve")));
            // Sending 00003001 again makes the provider reject the document. The message starts
            // with "Documento con errores<br>" and ends with the number and "ya fue emitido".
            var again = GarreTec.TFVeImpD.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("00003001", "J-12345678-9", 1, Cred("clave-ve")));
            Assert.True(again.EsError);
            Assert.StartsWith("Documento con errores<br>El documento ", again.WSRespuesta);
            Assert.EndsWith("00003001 ya fue emitido", again.WSRespuesta);
        }
    }

    public class SolrilinServerFixture : IDisposable
    {
        /// <summary>
        /// Same pattern as the TFVeImpD fixture, with the Solrilin URL key and credentials.
        /// </summary>
        public SolrilinServer Server { get; } = new SolrilinServer(ConfigurationManager.AppSettings["GarreTec.Solrilin.UrlTest"], "usuario-sol", "clave-sol");
        public void Dispose() => Server.Dispose();
    }

    public class SolrilinTests : IClassFixture<SolrilinServerFixture>
    {
        readonly SolrilinServer server;
        public SolrilinTests(SolrilinServerFixture f)
        {
            server = f.Server;
            // Clears the cached user, token and series, so each test starts with a login.
            Data.ResetStatic(typeof(GarreTec.Solrilin.Envio), "objUser", new GarreTec.Solrilin.cUser());
        }

        // UserName, Password, StrongIdName, "branch:address", correo, FactorOper, rates, TemplateName, adicional1-5
        static List<string> Cred(string password) => new List<string> { "usuario-sol", password, "A", "Principal:Av. Uno", "copia@example.com", StringTable.ReadPackedString(447), "16,8,31", "T1", "", "", "", "", "" };

        [Fact]
        public void SendsPollsStatusAndDownloadsPdf()
        {
            // "F-0000501" must go out as the integer Number 501, with the prefix and leading zeros
            // dropped. Factor 40 drives the VES amounts checked below.
            var oRP = GarreTec.Solrilin.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("F-0000501", "J123456789", 40, Cred("clave-sol")));

            var sent = server.On("Factura/Send").Last().Json;
            Assert.Equal(501, (long)sent["Number"]);
            // Cred asks for series "A", and the request must carry the strong id the server
            // assigned to that series.
            Assert.Equal(server.SeriesStrongId, (string)sent["SerieStrongId"]);
            Assert.Equal(10m, (decimal)sent["IGTFBaseAmount"]);      // the USD base, as read
            Assert.Equal(400m, (decimal)sent["IGTFBaseAmountVES"]);  // the local base, times Factor
            Assert.False(oRP.EsError, oRP.WSRespuesta);
            // The sender must poll the status of document 501 exactly twice.
            Assert.Equal(2, server.On("Factura/Status").Count(r => (long)r.Json["code"] == 501));
            Assert.Matches(@"^\d+$", oRP.HaciendaRespuesta);
            // URLPDF is the server's base URL plus "pdf/", the provider reply and ".pdf".
            Assert.Equal(server.BaseUrl + "pdf/" + oRP.ProveedorRespuesta + ".pdf", oRP.URLPDF);
            Assert.Contains("Control " + oRP.HaciendaRespuesta, Encoding.ASCII.GetString(Convert.FromBase64String(oRP.TransBase64Bytes)));
        }

        [Fact]
        public void DollarTotalsDivideTheLevyBaseByTheFactor()
        {
            var cred = Cred("clave-sol");
            // Replaces the FactorOper entry with the result for 450.
            cred[5] = StringTable.ReadPackedString(450);
            GarreTec.Solrilin.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("F-0000701", "J123456789", 40, cred));

            var sent = server.On("Factura/Send").Last().Json;
            // The levy base 10 divided by Factor 40 gives 0.25, and the levy 0.3 / 40 gives
            // 0.0075.
            Assert.Equal(0.25m, (decimal)sent["IGTFBaseAmount"]);
            Assert.Equal(0.0075m, (decimal)sent["IGTFAmount"]);
        }

        [Fact]
        public void LogsInAgainWhenTheCachedTokenIsRefused()
        {
            // The cache already has a token and series "A", so the only reason to log in is that
            // the server refuses the "vencido" token.
            Data.ResetStatic(typeof(GarreTec.Solrilin.Envio), "objUser", new GarreTec.Solrilin.cUser { accessToken = "vencido", series = new List<GarreTec.Solrilin.cSeries> { new GarreTec.Solrilin.cSeries { name = "A", strongId = server.SeriesStrongId } } });
            int logins = server.On("account/login").Count;
            var oRP = GarreTec.Solrilin.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("F-0000801", "J123456789", 40, Cred("clave-sol")));
            Assert.False(oRP.EsError, oRP.WSRespuesta);
            // Exactly one login is expected: the refused token causes one new login, followed by a
            // successful send.
            Assert.Equal(logins + 1, server.On("account/login").Count);
        }

        [Fact]
        public void ReportsCredentialAndInvoiceErrors()
        {
            // The credential refusal reaches WSRespuesta with the server's message in parentheses.
            var refused = GarreTec.Solrilin.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("F-0000601", "J123456789", 40, Cred("mala")));
            Assert.Equal("Error en credenciales. Producción: OFF  (Usuario o contraseña inválidos)", refused.WSRespuesta);

            // An empty client id makes the server answer BadRequest about FiscalRegistry.
            var rejected = GarreTec.Solrilin.Envio.putTransaccion(DefaultText.LookupText(), Data.Transaction("F-0000602", "", 40, Cred("clave-sol")));
            Assert.True(rejected.EsError);
            Assert.Equal("Error: BadRequest FiscalRegistry es requerido", rejected.WSRespuesta);
            // No status poll is recorded for 602, so a rejected send stops before polling.
            Assert.Empty(server.On("Factura/Status").Where(r => (long)r.Json["code"] == 602));
        }
    }
}
