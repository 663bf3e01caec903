/*
 * Tests for six PellaRa senders against one local EInvoicePAServer on a fixed port. The Server
 * fixture adds each provider's test URL to the appSettings that are already loaded, so the senders
 * call the local server; SendTests gets that fixture once for the class. Each test builds a small
 * document with NewTF and sends it through putTransaccion. It then inspects what the server
 * recorded (SOAP bodies, JSON bodies, headers, multipart files, form fields) as well as the
 * returned response. Most tests also resend the same number to hit the provider's duplicate path,
 * and send variants with no items or with no per-item tax row.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using System.Text;
using CydeTra;
using EInvoicePA;
using Newtonsoft.Json.Linq;
using Xunit;

namespace PellaRa.Tests
{
    /// <summary>
    /// Starts the loopback stand-in and points the providers' URL settings (PellaRa's appSettings
    /// keys) at it. The tests run in the runner's AppDomain (xunit.runner.json), since
    /// CydeTra.TXT.Txt needs an entry assembly, so the keys go into the runner's loaded appSettings.
    /// </summary>
    public class Server : IDisposable
    {
        /// <summary>
        /// BaseUrl of this server is the prefix for every URL registered below.
        /// </summary>
        public EInvoicePAServer S { get; } = new EInvoicePAServer(18608);

        public Server()
        {
            // Mono's configuration system keeps the loaded Configuration in ClientConfigurationSystem.cfg.
            ConfigurationManager.GetSection("appSettings");
            // Both lookups rely on these private field names. GetField returns null when a name is
            // not found, and the chained GetValue then throws, which fails the fixture for the
            // whole class.
            object sys = typeof(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
            var app = ((Configuration)sys.GetType().GetField("cfg", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(sys)).AppSettings.Settings;
            // Each entry points one sender at its own path on the shared server. The tests below
            // pick out that sender's requests by the path suffix, such as "/ms-document/document"
            // or "/torrinia/".
            app.Add("PellaRa.HKAFEL.WSPruebasDemostracion", S.BaseUrl + "hkafel/FacturacionElectronica");
            app.Add("PellaRa.FacturaFacil.testUrl", S.BaseUrl + "facturafacil");
            app.Add("PellaRa.QuanoTro.Url_Dev", S.BaseUrl + "quanotro/procesarComprobante");
            app.Add("PellaRa.DigiFact.BASE_URI_TEST", S.BaseUrl + "digifact/");
            app.Add("PellaRa.Torrinia.urlTest", S.BaseUrl + "torrinia/index.php");
            app.Add("PellaRa.SYRERA.wsUrlTest", S.BaseUrl + "syrera/");
        }

        public void Dispose() => S.Dispose();
    }

    /// <summary>
    /// One send per provider through putTransaccion, the RUC lookup, and the error and duplicate
    /// replies, against stubs/EInvoicePA.
    /// </summary>
    public class SendTests : IClassFixture<Server>
    {
        /// <summary>
        /// The same server instance, and so the same list of recorded requests, serves every test
        /// in the class. Counts and FindLast lookups therefore also see earlier tests' traffic.
        /// </summary>
        private readonly EInvoicePAServer srv;
        public SendTests(Server f) { srv = f.S; }

        /// <summary>
        /// The document is one line of 2 × 50 = 100 with a tax of 7, for a total of 107, which is
        /// also CancelE. The provider code goes into both CodFabricante and Proveedor. The client
        /// has an empty Clase, which the HKAFEL test relies on for a domestic destination.
        /// </summary>
        private static cCydeTra NewTF(string proveedor, string tipoFac, string numero, params string[] cred)
        {
            var item = new cItemTrans { NroLinea = 1, CodItem = "A1", Descrip1 = "Producto", Cantidad = 2, Precio = 50, TotalItem = 100, TipoIVA = 1, Unidad = "UND" };
            // The same tax object is put in both lItemsTax and lTAXES. Clearing lItemsTax in a
            // test therefore removes only the item row and leaves the header tax row in place.
            var tax = new cTax { NroLinea = 1, CodItem = "A1", MontoOri = 7, Monto = 7, MtoTax = 7, TGravable = 100, TipoIVA = 1 };
            return new cCydeTra
            {
                oConfig = new cConfig { CodFabricante = proveedor, oFactElec = new cFacturacionElectronica { Proveedor = proveedor, Testeo = true, TipoRepresentacionGrafica = "PDF", Credenciales = new List<string>(cred) } },
                oTransERP = new cTransERP
                {
                    TipoFac = tipoFac, NumeroD = numero, NroUnico = 1, Monto = 100, MontoItems = 100, MontoImp = 7, MtoTotal = 107, CancelE = 107,
                    lItemsTrans = new List<cItemTrans> { item }, lItemsTax = new List<cTax> { tax }, lTAXES = new List<cTax> { tax }, lPays = new List<cPay>(),
                    oClient = new cClient { TipoCli = 1, TipoID3 = 2, ID3 = "8-123-456", Descrip = "Cliente", Direc1 = "Calle 1", Email = "c@example.com", Telef = "600", EstadoCod = 8, CiudadCod = 801, MunicipioCod = 80102, Clase = "" }
                }
            };
        }

        /// <summary>
        /// Decodes a base64 payload from the response into UTF-8 text, so assertions can check the
        /// PDF marker or search the XML.
        /// </summary>
        private static string Text(string b64) => Encoding.UTF8.GetString(Convert.FromBase64String(b64));

        /// <summary>The value of the first element with that name in the last SOAP call of that operation.</summary>
        private string Soap(string op, string element) =>
            XDocument.Parse(srv.Received.FindLast(x => x.Headers["SOAPAction"]?.Contains("/" + op + "\"") == true).Body)
                .Descendants().First(e => e.Name.LocalName == element).Value;

        /// <summary>
        /// Nine positional credentials shared by the HKAFEL tests; every entry after the fourth is
        /// empty.
        /// </summary>
        private static readonly string[] CredHKA = { "tk", "pw", "0001,01", "NA", "", "", "", "", "" };

        [Fact]
        public void HKAFEL_SendsAndRecoversAResend()
        {
            var tf = NewTF("CYTAVIA-PAN", "FA", "H100", CredHKA);
            // The first send of H100 must produce an Enviar SOAP call carrying the number, and a
            // CUFE starting with "FE".
            var r = HKAFEL.Envio.putTransaccion(Secur.sClave(), tf);
            Assert.Equal("H100", Soap("Enviar", "numeroDocumentoFiscal"));
            Assert.Equal("1", Soap("Enviar", "destinoOperacion"));   // a client of no class is domestic
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.StartsWith("FE", r.HaciendaRespuesta);
            Assert.StartsWith("%PDF", Text(r.TransBase64Bytes));
            Assert.Contains("H100", Text(r.XMLBase64Bytes));

            // Code 69 "Previamente validado": the CUFE comes back from EstadoDocumento.
            var again = HKAFEL.Envio.putTransaccion(Secur.sClave(), NewTF("CYTAVIA-PAN", "FA", "H100", CredHKA));
            Assert.False(again.EsError, again.WSRespuesta + again.ExceptionMensaje);
            // The resend must return the same CUFE as the first send, not a new one.
            Assert.Equal(r.HaciendaRespuesta, again.HaciendaRespuesta);

            // A taxed item with no tax row of its own goes out with no tax.
            var noTaxRow = NewTF("CYTAVIA-PAN", "FA", "H102", CredHKA);
            // The item is still taxed (TipoIVA 1) and lTAXES still holds the tax, but it has no
            // matching item tax row.
            noTaxRow.oTransERP.lItemsTax.Clear();
            Assert.False(HKAFEL.Envio.putTransaccion(Secur.sClave(), noTaxRow).EsError);
        }

        [Fact]
        public void HKAFEL_WrongKeySendsNothing()
        {
            // Any request, including a login or lookup, would raise this count. The wrong key must
            // stop the sender before it makes any call, and leave HaciendaRespuesta empty.
            int before = srv.Received.Count;
            var r = HKAFEL.Envio.putTransaccion("otra clave", NewTF("CYTAVIA-PAN", "FA", "H200", CredHKA));
            Assert.Equal(before, srv.Received.Count);
            Assert.Equal("", r.HaciendaRespuesta);
        }

        [Fact]
        public void HKAFEL_RucLookupSetsTheCheckDigitOrStopsTheSend()
        {
            // Registers a RUC with check digit "37", which the lookup must return and the send
            // must copy into the client.
            srv.Registry["155-1-2"] = new RucInfo { Ruc = "155-1-2", Dv = "37", RazonSocial = "Empresa SA" };
            var tf = NewTF("CYTAVIA-PAN", "FA", "H300", CredHKA);
            // The client starts with DigitoVerificador -1, and the test expects the send to
            // replace it with the 37 from the registry.
            tf.oTransERP.oClient.TipoCli = 0; tf.oTransERP.oClient.ID3 = "155-1-2"; tf.oTransERP.oClient.DigitoVerificador = -1;
            var ruc = HKAFEL.Envio.VerificarRUC(tf);
            Assert.Equal("0", ruc.codigo);
            Assert.Equal("Empresa SA", ruc.infoRuc.razonSocial);
            var r = HKAFEL.Envio.putTransaccion(Secur.sClave(), tf);
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            // putTransaccion writes the looked-up digit back into the caller's client object, and
            // the same digit then goes into the Enviar request.
            Assert.Equal(37, tf.oTransERP.oClient.DigitoVerificador);
            Assert.Equal("37", Soap("Enviar", "digitoVerificadorRUC"));

            var unknown = NewTF("CYTAVIA-PAN", "FA", "H301", CredHKA);
            unknown.oTransERP.oClient.TipoCli = 0; unknown.oTransERP.oClient.ID3 = "9-9-9"; unknown.oTransERP.oClient.DigitoVerificador = -1;
            // 9-9-9 is not in the registry, so the lookup answers with code 101 and the send
            // reports EsError carrying that code.
            var e = HKAFEL.Envio.putTransaccion(Secur.sClave(), unknown);
            Assert.True(e.EsError);
            Assert.Contains("Codigo: 101", e.WSRespuesta);
            Assert.Equal("9-9-9", Soap("ConsultarRucDV", "ruc"));
            // The last recorded Enviar still holds the number from the earlier send in this test,
            // H300 rather than H301, so the send stopped after the failed lookup. That earlier
            // Enviar is also what keeps Soap from finding no matching call here.
            Assert.NotEqual("H301", Soap("Enviar", "numeroDocumentoFiscal"));
        }

        [Fact]
        public void FacturaFacil_SendsDownloadsThePdfAndAcceptsADuplicate()
        {
            // Four positional credentials; the third travels as the X-Emisor-Key header.
            string[] cred = { "api", "sis", "emi", "0001,01" };
            var r = FacturaFacil.Envio.putTransaccion(Secur.sClave(), NewTF("FF", "FAST", "F100", cred));
            var sent = srv.Received.FindLast(x => x.Path.EndsWith("/ms-document/document"));
            Assert.Equal("emi", sent.Headers["X-Emisor-Key"]);
            Assert.Equal("F100", (string)JObject.Parse(sent.Body)["document"]["fd_number"]);
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.StartsWith("%PDF", Text(r.TransBase64Bytes));

            var dup = FacturaFacil.Envio.putTransaccion(Secur.sClave(), NewTF("FF", "FAST", "F100", cred));
            Assert.False(dup.EsError);
            // A duplicate is accepted, and the same CUFE comes back as for the first send.
            Assert.Equal(r.HaciendaRespuesta, dup.HaciendaRespuesta);

            var noItems = NewTF("FF", "FAST", "F101", cred);
            noItems.oTransERP.lItemsTrans.Clear();
            var e = FacturaFacil.Envio.putTransaccion(Secur.sClave(), noItems);
            Assert.True(e.EsError);
            // The rejection reaches WSRespuesta as "Codigo: " plus the server's code, then "
            // mensaje " plus its text.
            Assert.Equal("Codigo: E001 mensaje El documento no tiene items", e.WSRespuesta);

            // A taxed item with no tax row of its own goes out with no tax.
            var noTaxRow = NewTF("FF", "FAST", "F102", cred);
            noTaxRow.oTransERP.lItemsTax.Clear();
            Assert.False(FacturaFacil.Envio.putTransaccion(Secur.sClave(), noTaxRow).EsError);
        }

        [Fact]
        public void QuanoTro_SendsTheFileAndReadsRejectionsAndResends()
        {
            string[] cred = { "usr", "pwd", "155-1-2", "001" };
            var r = QuanoTro.Envio.putTransaccion(Secur.sClave(), NewTF("QT", "F", "Q100", cred));
            // Last returns the most recent request on that path. The document travels as a
            // multipart file named "comprobante" that holds JSON.
            var sent = srv.Last("/putTransFT");
            Assert.Equal("Q100", (string)JObject.Parse(sent.Files["comprobante"])["Requerimiento"]["NumeroDocumento"]);
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.StartsWith("%PDF", Text(r.TransBase64Bytes));

            var dup = QuanoTro.Envio.putTransaccion(Secur.sClave(), NewTF("QT", "F", "Q100", cred));
            Assert.False(dup.EsError);
            Assert.Equal(r.HaciendaRespuesta, dup.HaciendaRespuesta);

            var noItems = NewTF("QT", "F", "Q101", cred);
            noItems.oTransERP.lItemsTrans.Clear();
            var e = QuanoTro.Envio.putTransaccion(Secur.sClave(), noItems);
            Assert.True(e.EsError);
            // The rejection text is the server's code and message joined by a hyphen.
            Assert.Equal("0300-El documento no tiene items", e.WSRespuesta);

            // A taxed item with no tax row of its own goes out with no tax.
            var noTaxRow = NewTF("QT", "F", "Q102", cred);
            noTaxRow.oTransERP.lItemsTax.Clear();
            var t = QuanoTro.Envio.putTransaccion(Secur.sClave(), noTaxRow);
            Assert.False(t.EsError, t.WSRespuesta + t.ExceptionMensaje);
            // The item's tax value goes out as "0.00", with two decimals.
            Assert.Equal("0.00", (string)JObject.Parse(srv.Last("/putTransFT").Files["comprobante"]).SelectToken("Requerimiento.Detalles.Detalle[0].Impuestos.Impuesto.Valor"));
        }

        /// <summary>
        /// The third entry "2.155-1-2.37" yields the RUC "155-1-2", as the assertions below show.
        /// It is sent as TAXID and combined with the user as "PA.155-1-2.user" for the token
        /// request.
        /// </summary>
        private static readonly string[] CredDF = { "user", "pass", "2.155-1-2.37", "Emisor", "Calle 50", "0001,01", "600", "8-8-1,Panama,Panama,Bella Vista" };

        [Fact]
        public void DigiFact_LogsInSendsAndRecoversADuplicate()
        {
            var r = DigiFact.Envio.putTransaccion(Secur.sClave(), NewTF("DF", "F", "D100", CredDF));
            // Each send must start with a token request to "/login/get_token".
            Assert.Equal("PA.155-1-2.user", (string)JObject.Parse(srv.Last("/login/get_token").Body)["Username"]);
            Assert.Equal("155-1-2", srv.Last("/nuc_json").Query["TAXID"]);
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.StartsWith("%PDF", Text(r.TransBase64Bytes));

            var dup = DigiFact.Envio.putTransaccion(Secur.sClave(), NewTF("DF", "F", "D100", CredDF));
            Assert.False(dup.EsError, dup.WSRespuesta);
            Assert.Equal(r.HaciendaRespuesta, dup.HaciendaRespuesta);
            // For the duplicate, the returned XML must contain the CUFE from the first send.
            Assert.Contains(r.HaciendaRespuesta, Text(dup.XMLBase64Bytes));

            var noItems = NewTF("DF", "F", "D101", CredDF);
            noItems.oTransERP.lItemsTrans.Clear();
            var e = DigiFact.Envio.putTransaccion(Secur.sClave(), noItems);
            Assert.True(e.EsError);
            // The rejection reads "[3]-Error de datos." followed by the server's message.
            Assert.Equal("[3]-Error de datos.El documento no tiene items", e.WSRespuesta);

            // A taxed item with no tax row of its own goes out with no tax.
            var noTaxRow = NewTF("DF", "F", "D102", CredDF);
            noTaxRow.oTransERP.lItemsTax.Clear();
            Assert.False(DigiFact.Envio.putTransaccion(Secur.sClave(), noTaxRow).EsError);
        }

        /// <summary>
        /// Ten positional credentials for Torrinia; this sender takes Torrinia.cConst.SISTECK_TOKEN
        /// as its key instead of Secur.sClave().
        /// </summary>
        private static readonly string[] CredTR = { "usr", "pwd", "QR", "certpw", "Emisor", "2.155-1-2.37", "0001,01", "Calle 50", "e@example.com", "600" };

        [Fact]
        public void Torrinia_SendsTheFormFieldAndReadsRejectionsAndResends()
        {
            var r = Torrinia.Envio.putTransaccion(Torrinia.cConst.SISTECK_TOKEN, NewTF("TR", "J", "T100", CredTR));
            // The document travels as JSON in the form field PARAMETRO_JSON.
            var doc = JObject.Parse(srv.Last("/torrinia/").Form["PARAMETRO_JSON"]);
            // NumeroD "T100" is padded on the left with zeros to ten characters, giving
            // "000000T100".
            Assert.Equal("000000T100", (string)doc["rFE"]["gDGen"]["dNroDF"]);
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.StartsWith("FE", r.HaciendaRespuesta);

            var dup = Torrinia.Envio.putTransaccion(Torrinia.cConst.SISTECK_TOKEN, NewTF("TR", "J", "T100", CredTR));
            Assert.False(dup.EsError);
            Assert.Equal(r.HaciendaRespuesta, dup.HaciendaRespuesta);

            var noItems = NewTF("TR", "J", "T101", CredTR);
            noItems.oTransERP.lItemsTrans.Clear();
            var e = Torrinia.Envio.putTransaccion(Torrinia.cConst.SISTECK_TOKEN, noItems);
            Assert.True(e.EsError);
            // The rejection shows the server's code in quotes, followed by its detail line.
            Assert.Equal("Codigo '1'. Detalle: 2;Rechazado;El documento no tiene items", e.WSRespuesta);

            // A taxed item with no tax row of its own goes out with no tax.
            var noTaxRow = NewTF("TR", "J", "T102", CredTR);
            noTaxRow.oTransERP.lItemsTax.Clear();
            Assert.False(Torrinia.Envio.putTransaccion(Torrinia.cConst.SISTECK_TOKEN, noTaxRow).EsError);
        }

        [Fact]
        public void SYRERA_SuccessIsNoLongerAnErrorAndA400IsRead()
        {
            string[] cred = { "apikey", "usuario", "2.155-1-2.37", "Emisor", "Calle 50", "0001,01", "600" };
            // This sender takes the literal string given here as its key.
            var r = SYRERA.Envio.putTransaccion("RUT de Prueba", NewTF("SY", "F", "S100", cred));
            // The first credential travels as the x-api-key header.
            Assert.Equal("apikey", srv.Last("/GetPostDoc").Headers["x-api-key"]);
            Assert.False(r.EsError, r.WSRespuesta + r.ExceptionMensaje);
            Assert.StartsWith("%PDF", Text(r.TransBase64Bytes));

            var dup = SYRERA.Envio.putTransaccion("RUT de Prueba", NewTF("SY", "F", "S100", cred));
            // Unlike the other providers here, a SYRERA duplicate comes back as an error.
            // WSRespuesta holds the 400 status and the response body.
            Assert.True(dup.EsError);
            Assert.Equal("StatusCode: 400 - Content: Documento duplicado", dup.WSRespuesta);

            // A taxed item with no tax row of its own goes out with no tax.
            var noTaxRow = NewTF("SY", "F", "S102", cred);
            noTaxRow.oTransERP.lItemsTax.Clear();
            Assert.False(SYRERA.Envio.putTransaccion("RUT de Prueba", noTaxRow).EsError);
        }
    }
}
