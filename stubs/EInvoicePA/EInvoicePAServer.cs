// Stand-in for the web services of the Panamanian e-invoice providers that 008_PellaRa sends to
// (they can't be reached from here): the HKAFEL SOAP service (Enviar, EstadoDocumento,
// DescargaPDF, DescargaXML, ConsultarRucDV) and the REST APIs of FacturaFacil, QuanoTro,
// DigiFact, Torrinia and SYRERA. One HttpListener on loopback serves them all under
// /hkafel/, /facturafacil/, /quanotro/, /digifact/, /torrinia/ and /syrera/. It answers from what
// it receives: it checks the credentials sent, rejects a document without items, keeps every
// accepted document (so a resend is answered as a duplicate, and status, PDF and XML queries find
// it), gives each a code derived from its data, and records every request in Received.
// RUC lookups are answered from Registry, which the caller fills.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace EInvoicePA
{
    /// <summary>One request as the stand-in received it.</summary>
    public class Received
    {
        public string Method;
        public string Path;
        public NameValueCollection Query;
        public NameValueCollection Headers;
        public string Body;
        public Dictionary<string, string> Form = new Dictionary<string, string>();
        public Dictionary<string, string> Files = new Dictionary<string, string>();
    }

    /// <summary>A taxpayer known to the RUC lookups.</summary>
    public class RucInfo
    {
        public string Ruc;
        public string Dv;
        public string RazonSocial;
        public string TipoRuc = "2";
        public string AfiliadoFE = "SI";
    }

    public class EInvoicePAServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly Dictionary<string, JObject> documents = new Dictionary<string, JObject>();
        private readonly HashSet<string> tokens = new HashSet<string>();
        private int protocol;

        public string BaseUrl { get; }
        public List<Received> Received { get; } = new List<Received>();
        public Dictionary<string, RucInfo> Registry { get; } = new Dictionary<string, RucInfo>();

        public EInvoicePAServer(int port)
        {
            BaseUrl = "http://127.0.0.1:" + port + "/";
            listener.Prefixes.Add(BaseUrl);
            listener.Start();
            listener.BeginGetContext(OnContext, null);
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch (Exception) { }
        }

        /// <summary>The last request whose path contains the given text.</summary>
        public Received Last(string pathPart) => Received.LastOrDefault(r => r.Path.Contains(pathPart));

        private void OnContext(IAsyncResult ar)
        {
            HttpListenerContext ctx;
            try { ctx = listener.EndGetContext(ar); }
            catch (Exception) { return; }
            try { listener.BeginGetContext(OnContext, null); } catch (Exception) { }
            try { Handle(ctx); }
            catch (Exception ex) { Reply(ctx, 500, "text/plain", Encoding.UTF8.GetBytes(ex.ToString())); }
        }

        private void Handle(HttpListenerContext ctx)
        {
            var req = ctx.Request;
            byte[] raw;
            using (var ms = new MemoryStream()) { req.InputStream.CopyTo(ms); raw = ms.ToArray(); }
            var r = new Received
            {
                Method = req.HttpMethod,
                Path = req.Url.AbsolutePath,
                Query = req.QueryString,
                Headers = req.Headers,
                Body = Encoding.UTF8.GetString(raw)
            };
            string ctype = req.ContentType ?? "";
            if (ctype.StartsWith("multipart/form-data")) ParseMultipart(r, raw, ctype);
            else if (ctype.StartsWith("application/x-www-form-urlencoded") && !r.Body.TrimStart().StartsWith("{"))
            {
                // Parsed by hand: System.Web's HttpUtility would swap Mono's configuration system.
                foreach (string pair in r.Body.Split('&'))
                {
                    string[] kv = pair.Split(new[] { '=' }, 2);
                    if (kv[0].Length > 0) r.Form[Unescape(kv[0])] = kv.Length > 1 ? Unescape(kv[1]) : "";
                }
            }
            lock (Received) Received.Add(r);

            lock (documents)
            {
                string p = r.Path;
                if (p.StartsWith("/hkafel/")) Hkafel(ctx, r);
                else if (p.StartsWith("/facturafacil/")) FacturaFacil(ctx, r);
                else if (p.StartsWith("/quanotro/")) QuanoTro(ctx, r);
                else if (p.StartsWith("/digifact/")) DigiFact(ctx, r);
                else if (p.StartsWith("/torrinia/")) Torrinia(ctx, r);
                else if (p.StartsWith("/syrera/")) Syrera(ctx, r);
                else Reply(ctx, 404, "text/plain", Encoding.UTF8.GetBytes("not found"));
            }
        }

        // ---------------------------------------------------------------- HKAFEL (SOAP)

        private const string NsResp = "http://schemas.datacontract.org/2004/07/Services.Response";

        private void Hkafel(HttpListenerContext ctx, Received r)
        {
            XElement body = XDocument.Parse(r.Body).Descendants().First(e => e.Name.LocalName == "Body").Elements().First();
            string op = body.Name.LocalName;
            string token = Child(body, "tokenEmpresa"), password = Child(body, "tokenPassword");
            var fields = new List<KeyValuePair<string, object>>();
            Action<string, object> add = (k, v) => fields.Add(new KeyValuePair<string, object>(k, v));

            if (op == "ConsultarRucDV")
            {
                XElement rq = body.Elements().First();
                token = Child(rq, "tokenEmpresa"); password = Child(rq, "tokenPassword");
                string ruc = Child(rq, "ruc");
                if (string.IsNullOrEmpty(token) || string.IsNullOrEmpty(password)) { add("codigo", "102"); add("mensaje", "Token o clave no validos"); add("resultado", "error"); }
                else if (ruc != null && Registry.TryGetValue(ruc, out var info))
                {
                    add("codigo", "0");
                    add("infoRuc", new[] { ("tipoRuc", info.TipoRuc), ("ruc", info.Ruc), ("dv", info.Dv), ("razonSocial", info.RazonSocial), ("afiliadoFE", info.AfiliadoFE) });
                    add("mensaje", "Consulta realizada");
                    add("resultado", "procesado");
                }
                else { add("codigo", "101"); add("mensaje", "RUC " + ruc + " no existe"); add("resultado", "error"); }
            }
            else if (string.IsNullOrEmpty(token) || string.IsNullOrEmpty(password))
            {
                add("codigo", "102"); add("mensaje", "Token o clave no validos"); add("resultado", "error");
            }
            else if (op == "Enviar")
            {
                XElement doc = body.Elements().First(e => e.Name.LocalName == "documento");
                XElement dt = doc.Elements().FirstOrDefault(e => e.Name.LocalName == "datosTransaccion");
                string key = "hkafel|" + token + "|" + Child(doc, "codigoSucursalEmisor") + "|" + Child(dt, "puntoFacturacionFiscal") + "|" + Child(dt, "tipoDocumento") + "|" + Child(dt, "numeroDocumentoFiscal");
                int items = doc.Descendants().Count(e => e.Name.LocalName == "item" && e.Parent?.Name.LocalName == "listaItems");
                if (documents.ContainsKey(key)) { add("codigo", "69"); add("mensaje", "Documento Previamente validado"); add("resultado", "error"); }
                else if (items == 0) { add("codigo", "102"); add("mensaje", "El documento no tiene items"); add("resultado", "error"); }
                else
                {
                    var stored = Store(key, doc.ToString());
                    add("codigo", "0");
                    add("cufe", (string)stored["cufe"]);
                    add("fechaRecepcionDGI", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"));
                    add("mensaje", "Documento procesado");
                    add("nroProtocoloAutorizacion", (string)stored["protocolo"]);
                    add("qr", (string)stored["qr"]);
                    add("resultado", "procesado");
                }
            }
            else
            {
                XElement dd = body.Elements().First(e => e.Name.LocalName == "datosDocumento");
                string key = "hkafel|" + token + "|" + Child(dd, "codigoSucursalEmisor") + "|" + Child(dd, "puntoFacturacionFiscal") + "|" + Child(dd, "tipoDocumento") + "|" + Child(dd, "numeroDocumentoFiscal");
                if (!documents.TryGetValue(key, out var stored)) { add("codigo", "101"); add("mensaje", "Documento no encontrado"); add("resultado", "error"); }
                else if (op == "EstadoDocumento") { add("codigo", "0"); add("cufe", (string)stored["cufe"]); add("mensaje", "Autorizado"); add("resultado", "procesado"); }
                else if (op == "DescargaPDF") { add("codigo", "0"); add("documento", Convert.ToBase64String(Pdf("CUFE " + stored["cufe"]))); add("mensaje", "ok"); add("resultado", "procesado"); }
                else if (op == "DescargaXML") { add("codigo", "0"); add("documento", Convert.ToBase64String(Encoding.UTF8.GetBytes((string)stored["doc"]))); add("mensaje", "ok"); add("resultado", "procesado"); }
                else { add("codigo", "400"); add("mensaje", "Operacion no disponible"); add("resultado", "error"); }
            }

            XNamespace s = "http://schemas.xmlsoap.org/soap/envelope/", t = "http://tempuri.org/", a = NsResp;
            var result = new XElement(t + (op + "Result"), new XAttribute(XNamespace.Xmlns + "a", NsResp));
            foreach (var f in fields)
            {
                if (f.Value is ValueTuple<string, string>[] sub)
                    result.Add(new XElement(a + f.Key, sub.Select(x => new XElement(a + x.Item1, x.Item2))));
                else
                    result.Add(new XElement(a + f.Key, f.Value));
            }
            var env = new XElement(s + "Envelope", new XAttribute(XNamespace.Xmlns + "s", s.NamespaceName),
                new XElement(s + "Body", new XElement(t + (op + "Response"), result)));
            Reply(ctx, 200, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(env.ToString(SaveOptions.DisableFormatting)));
        }

        private static string Child(XElement e, string name) => e?.Elements().FirstOrDefault(x => x.Name.LocalName == name)?.Value;

        // ---------------------------------------------------------------- FacturaFacil (JSON)

        private void FacturaFacil(HttpListenerContext ctx, Received r)
        {
            var pdf = Regex.Match(r.Path, "^/facturafacil/pdf/(.+)$");
            if (pdf.Success)
            {
                var doc = documents.Values.FirstOrDefault(d => (string)d["cufe"] == pdf.Groups[1].Value);
                if (doc == null) Reply(ctx, 404, "text/plain", Encoding.UTF8.GetBytes("no existe"));
                else Reply(ctx, 200, "application/pdf", Pdf("CUFE " + doc["cufe"]));
                return;
            }
            if (string.IsNullOrWhiteSpace(r.Headers["X-Api-Key"]) || string.IsNullOrWhiteSpace(r.Headers["X-Emisor-Key"]))
            {
                Json(ctx, 401, new { message = "Unauthorized" });
                return;
            }
            JObject tr = JObject.Parse(r.Body);
            var header = tr["header"]; var document = tr["document"];
            string key = "ff|" + r.Headers["X-Emisor-Key"] + "|" + header?["branch"]?.ToString(Formatting.None) + "|" + header?["pos"] + "|" + document?["type"] + "|" + document?["fd_number"];
            if (documents.TryGetValue(key, out var orig))
            {
                Json(ctx, 200, new
                {
                    rejected = true, duplicated = true,
                    messages = new[] { new { code = "DUP", message = "Documento duplicado" } },
                    original = new { cufe = orig["cufe"], qr_code_data = orig["qr"], pdf_url = BaseUrl + "facturafacil/pdf/" + orig["cufe"] }
                });
                return;
            }
            var items = document?["items"] as JArray;
            if (items == null || items.Count == 0)
            {
                Json(ctx, 200, new { rejected = true, duplicated = false, messages = new[] { new { code = "E001", message = "El documento no tiene items" } } });
                return;
            }
            var st = Store(key, tr.ToString(Formatting.None));
            Json(ctx, 200, new
            {
                rejected = false, duplicated = false, cufe = st["cufe"], qr_code_data = st["qr"],
                xml = Convert.ToBase64String(Encoding.UTF8.GetBytes("<FE><dCufe>" + st["cufe"] + "</dCufe></FE>")),
                pdf_url = BaseUrl + "facturafacil/pdf/" + st["cufe"],
                messages = new object[0]
            });
        }

        // ---------------------------------------------------------------- QuanoTro (multipart)

        private void QuanoTro(HttpListenerContext ctx, Received r)
        {
            string auth = r.Headers["Authorization"] ?? "";
            string user = auth.StartsWith("Basic ") ? Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6))) : "";
            if (user.Length < 2 || user.StartsWith(":") || user.EndsWith(":"))
            {
                Reply(ctx, 401, "text/html", Encoding.UTF8.GetBytes("<html><body>401 Unauthorized</body></html>"));
                return;
            }
            string[] seg = r.Path.Split('/');
            string op = seg.Length > 3 ? seg[3] : "";
            if (op == "putTransFT")
            {
                r.Files.TryGetValue("comprobante", out string json);
                JObject req = (JObject)JObject.Parse(json ?? "{}")["Requerimiento"];
                string key = "qt|" + req?["RucEmisor"] + "|" + req?["Codigo"] + "|" + req?["NumeroDocumento"];
                if (documents.TryGetValue(key, out var orig))
                {
                    Json(ctx, 200, new { EstadoComprobante = "Autorizado PromoFACTURAS", CodigoTipoComprobante = (string)req["Codigo"], NumeroComprobante = (string)req["NumeroDocumento"] });
                    return;
                }
                var det = req?["Detalles"]?["Detalle"] as JArray;
                if (det == null || det.Count == 0 || string.IsNullOrEmpty((string)req["RucEmisor"]))
                {
                    string why = det == null || det.Count == 0 ? "El documento no tiene items" : "RUC del emisor vacio";
                    Json(ctx, 200, new
                    {
                        EstadoComprobante = "No entregado a DGI",
                        MensajeError = "java.lang.Exception: <rRetEnviFe><dVerForm>1.00</dVerForm><rProtFe><gInfProt><gResProc><dCodRes>0300</dCodRes><dMsgRes>" + why + "</dMsgRes></gResProc></gInfProt></rProtFe></rRetEnviFe>"
                    });
                    return;
                }
                var st = Store(key, json);
                Json(ctx, 200, new { EstadoComprobante = "Enviado a DGI", ClaveAcceso = st["cufe"], XmlAutorizado = Convert.ToBase64String(Encoding.UTF8.GetBytes((string)st["doc"])), IdComprobanteSAT = st["protocolo"] });
            }
            else if (op == "getParamCli" && seg.Length > 5)
            {
                var st = documents.Where(d => d.Key.StartsWith("qt|") && d.Key.EndsWith("|" + seg[4] + "|" + seg[5])).Select(d => d.Value).FirstOrDefault();
                if (st == null) Json(ctx, 404, new { MensajeError = "Documento no encontrado" });
                else Json(ctx, 200, new { ClaveAcceso = st["cufe"], Archivo = Convert.ToBase64String(Encoding.UTF8.GetBytes((string)st["doc"])), IdComprobanteSAT = st["protocolo"] });
            }
            else if (op == "getBasePdfFact" && seg.Length > 4)
            {
                var st = documents.Values.FirstOrDefault(d => (string)d["protocolo"] == seg[4]);
                if (st == null) Json(ctx, 404, new { MensajeError = "Documento no encontrado" });
                else Json(ctx, 200, new { Archivo = Convert.ToBase64String(Pdf("CUFE " + st["cufe"])) });
            }
            else if (op == "getCliPor3" && seg.Length > 4)
            {
                if (Registry.TryGetValue(seg[4], out var info))
                    Json(ctx, 200, new { dNombField = info.RazonSocial, dDVField = info.Dv, dTipoRecField = seg.Length > 5 ? seg[5] : "", iAfilFEField = info.AfiliadoFE });
                else
                    Json(ctx, 200, new { gResProcField = new[] { new { dCodResField = "0101", dMsgResField = "RUC " + seg[4] + " no existe" } } });
            }
            else Json(ctx, 404, new { MensajeError = "Operacion no disponible" });
        }

        // ---------------------------------------------------------------- DigiFact (JSON)

        private void DigiFact(HttpListenerContext ctx, Received r)
        {
            string p = r.Path;
            if (p.EndsWith("/login/get_token"))
            {
                var login = JObject.Parse(r.Body);
                if (string.IsNullOrEmpty((string)login["Username"]) || string.IsNullOrEmpty((string)login["Password"]))
                {
                    Json(ctx, 401, new { message = "Usuario o clave invalidos" });
                    return;
                }
                string token = "TK" + Hash((string)login["Username"] + DateTime.Now.Ticks);
                tokens.Add(token);
                Json(ctx, 200, new { Token = token, expira_en = DateTime.Now.AddHours(1).ToString("s"), otorgado_a = (string)login["Username"] });
                return;
            }
            if (!tokens.Contains(r.Headers["Authorization"] ?? ""))
            {
                Json(ctx, 401, new { message = "Token invalido" });
                return;
            }
            string nit = r.Query["TAXID"] ?? r.Query["NIT"];
            if (p.EndsWith("/transform/nuc_json"))
            {
                JObject tr = JObject.Parse(r.Body);
                string number = tr["Header"]?["AdditionalIssueDocInfo"]?.FirstOrDefault(i => (string)i["Name"] == "ReceptionPoint")?["Value"]?.ToString();
                string doctype = (string)tr["Header"]?["DocType"];
                string key = "df|" + nit + "|" + doctype + "|" + number;
                if (documents.ContainsKey(key))
                {
                    Json(ctx, 200, new { code = 2, message = "Documento en proceso", description = "Rechazado", infoDetails = new[] { new { evento = "1", dCodRes = "0297", dMsgRes = "Objeto duplicado" } } });
                    return;
                }
                var items = tr["Items"] as JArray;
                if (items == null || items.Count == 0)
                {
                    Json(ctx, 200, new { code = 3, message = "Error de datos", description = "El documento no tiene items" });
                    return;
                }
                var st = Store(key, tr.ToString(Formatting.None));
                Json(ctx, 200, new
                {
                    code = 1, message = "Procesado", description = "OK", authNumber = st["cufe"],
                    responseData1 = Convert.ToBase64String(Encoding.UTF8.GetBytes("<FE><dCufe>" + st["cufe"] + "</dCufe></FE>")),
                    responseData3 = Convert.ToBase64String(Pdf("CUFE " + st["cufe"])),
                    url = st["qr"], additionalInfo = new { DocumentGUID = st["protocolo"], ProtocoloAutorizacion = st["protocolo"] }
                });
                return;
            }
            if (p.EndsWith("/FelRequest"))
            {
                if (r.Query["TIPO"] == "GET_DOC_INFO")
                {
                    string key = "df|" + nit + "|" + r.Query["DOCTYPE"] + "|" + r.Query["NUMERO"];
                    if (documents.TryGetValue(key, out var st))
                        Json(ctx, 200, new { REQUEST_DATA = new[] { new { Mensaje = "OK" } }, RESPONSE = new[] { new { CUFE = st["cufe"], NUMERO = r.Query["NUMERO"] } } });
                    else
                        Json(ctx, 200, new { REQUEST_DATA = new[] { new { Mensaje = "Documento no encontrado" } }, RESPONSE = new object[0] });
                    return;
                }
                if (r.Query["TIPO"] == "GET_XML_PDF")
                {
                    var st = documents.Values.FirstOrDefault(d => (string)d["cufe"] == r.Query["GUID"]);
                    if (st == null) Json(ctx, 404, new { message = "Documento no encontrado" });
                    else Json(ctx, 200, new { RESPONSE = new[] { new { CUFE = st["cufe"], ResponseData1 = Convert.ToBase64String(Encoding.UTF8.GetBytes("<FE><dCufe>" + st["cufe"] + "</dCufe></FE>")), ResponseData3 = Convert.ToBase64String(Pdf("CUFE " + st["cufe"])) } } });
                    return;
                }
            }
            Json(ctx, 404, new { message = "Ruta no disponible" });
        }

        // ---------------------------------------------------------------- Torrinia (form fields)

        private void Torrinia(HttpListenerContext ctx, Received r)
        {
            r.Form.TryGetValue("PARAMETRO_JSON", out string json);
            JObject doc = json == null ? null : JObject.Parse(json);
            string user = (string)doc?["PAC"]?["usuario"], pass = (string)doc?["PAC"]?["pass"];
            if (string.IsNullOrEmpty(user) || string.IsNullOrEmpty(pass))
            {
                Json(ctx, 200, new { codigo_mf_numero = "3", respuesta_ws = JsonConvert.SerializeObject(new { codigo_txt = new[] { new { ID = "1", resultado_validacion = "Rechazado", extra = "Usuario o clave del PAC vacios" } } }) });
                return;
            }
            var gen = doc["rFE"]?["gDGen"];
            string key = "tr|" + gen?["gEmis"]?["gRucEmi"]?["dRuc"] + "|" + gen?["iDoc"] + "|" + gen?["dPtoFacDF"] + "|" + gen?["dNroDF"];
            if (documents.TryGetValue(key, out var orig))
            {
                Json(ctx, 200, new { codigo_mf_numero = "2", respuesta_ws = JsonConvert.SerializeObject(new { CUFE = orig["cufe"], xml_autorizacion_de_uso = "<Autorizacion_de_Uso><dCUFE>" + orig["cufe"] + "</dCUFE></Autorizacion_de_Uso>" }) });
                return;
            }
            var items = doc["rFE"]?["gItem"] as JArray;
            if (items == null || items.Count == 0)
            {
                Json(ctx, 200, new { codigo_mf_numero = "1", respuesta_ws = JsonConvert.SerializeObject(new { codigo_txt = new[] { new { ID = "2", resultado_validacion = "Rechazado", extra = "El documento no tiene items" } } }) });
                return;
            }
            var st = Store(key, json);
            Json(ctx, 200, new { codigo_mf_numero = "0", CUFE = st["cufe"], xml = Convert.ToBase64String(Encoding.UTF8.GetBytes("<FE><dCufe>" + st["cufe"] + "</dCufe></FE>")), QR = st["qr"], AU = st["protocolo"] });
        }

        // ---------------------------------------------------------------- SYRERA (JSON)

        private void Syrera(HttpListenerContext ctx, Received r)
        {
            if (string.IsNullOrWhiteSpace(r.Headers["x-api-key"]))
            {
                Json(ctx, 401, new { Errors = new[] { new { dCodRes = "401", dMsgRes = "x-api-key requerido" } } });
                return;
            }
            JObject body = JObject.Parse(r.Body);
            if (r.Path.EndsWith("/FACIL/ReceiveNumbers"))
            {
                var st = documents.Values.FirstOrDefault(d => (string)d["cufe"] == (string)body["Cufe"]);
                if (st == null) Json(ctx, 404, new { Errors = new[] { new { dCodRes = "404", dMsgRes = "CUFE no encontrado" } } });
                else Json(ctx, 200, new { Data = new[] { Convert.ToBase64String(Pdf("CUFE " + st["cufe"])) } });
                return;
            }
            if (!r.Path.EndsWith("/FACIL/GetPostDoc"))
            {
                Json(ctx, 404, new { Errors = new[] { new { dCodRes = "404", dMsgRes = "Ruta no disponible" } } });
                return;
            }
            var gen = body["dGen"];
            string key = "sy|" + r.Headers["x-api-key"] + "|" + gen?["gEmis"]?["gRucEmi"]?["dRuc"] + "|" + gen?["iDoc"] + "|" + gen?["dPtoFacDF"] + "|" + gen?["dNroDF"];
            var items = body["gItem"] as JArray;
            if (documents.ContainsKey(key) || items == null || items.Count == 0)
            {
                string msg = documents.ContainsKey(key) ? "Documento duplicado" : "El documento no tiene items";
                Json(ctx, 400, new { Errors = new[] { new { dCodRes = "0400", dMsgRes = msg } } });
                return;
            }
            var s = Store(key, r.Body);
            Json(ctx, 200, new
            {
                Data = new[] { new { LoteFE = new[] { new { Xml = Convert.ToBase64String(Encoding.UTF8.GetBytes((string)s["doc"])) } }, xProtFe = new[] { new { rProtFe = new { dCufe = s["cufe"] } } }, urlCufe = s["qr"] } },
                Status = new { Code = "200", Message = "OK" }
            });
        }

        // ---------------------------------------------------------------- helpers

        private JObject Store(string key, string doc)
        {
            string cufe = "FE" + Hash(key).Substring(0, 40);
            var st = new JObject { ["cufe"] = cufe, ["doc"] = doc, ["protocolo"] = (++protocol).ToString("0000000000"), ["qr"] = BaseUrl + "consultas?chFE=" + cufe };
            documents[key] = st;
            return st;
        }

        private static string Hash(string s)
        {
            using (var sha = SHA256.Create())
                return string.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes(s)).Select(b => b.ToString("X2")));
        }

        /// <summary>A one-page PDF that shows the given line.</summary>
        public static byte[] Pdf(string text)
        {
            // Each PDF in this stub holds only this one line with the CUFE, whereas the providers'
            // real PDF downloads render the invoice itself.
            string stream = "BT /F1 12 Tf 50 750 Td (" + text.Replace("(", "").Replace(")", "") + ") Tj ET";
            var objs = new[]
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                "<< /Length " + stream.Length + " >>\nstream\n" + stream + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"
            };
            var sb = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objs.Length; i++) { offsets.Add(sb.Length); sb.Append(i + 1).Append(" 0 obj\n").Append(objs[i]).Append("\nendobj\n"); }
            int xref = sb.Length;
            sb.Append("xref\n0 ").Append(objs.Length + 1).Append("\n0000000000 65535 f \n");
            foreach (int o in offsets) sb.Append(o.ToString("0000000000")).Append(" 00000 n \n");
            sb.Append("trailer\n<< /Size ").Append(objs.Length + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            return Encoding.ASCII.GetBytes(sb.ToString());
        }

        private static string Unescape(string s) => Uri.UnescapeDataString(s.Replace('+', ' '));

        private static void ParseMultipart(Received r, byte[] raw, string ctype)
        {
            string boundary = "--" + ctype.Substring(ctype.IndexOf("boundary=") + 9).Trim('"');
            string text = Encoding.UTF8.GetString(raw);
            foreach (string part in text.Split(new[] { boundary }, StringSplitOptions.None))
            {
                int sep = part.IndexOf("\r\n\r\n");
                if (sep < 0) continue;
                string head = part.Substring(0, sep), content = part.Substring(sep + 4);
                if (content.EndsWith("\r\n")) content = content.Substring(0, content.Length - 2);
                var name = Regex.Match(head, "name=\"([^\"]*)\"");
                if (!name.Success) continue;
                if (head.Contains("filename=")) r.Files[name.Groups[1].Value] = content;
                else r.Form[name.Groups[1].Value] = content;
            }
        }

        private static void Json(HttpListenerContext ctx, int status, object o) =>
            Reply(ctx, status, "application/json; charset=utf-8", Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(o)));

        private static void Reply(HttpListenerContext ctx, int status, string ctype, byte[] body)
        {
            ctx.Response.StatusCode = status;
            ctx.Response.KeepAlive = false;
            ctx.Response.ContentType = ctype;
            ctx.Response.ContentLength64 = body.Length;
            ctx.Response.OutputStream.Write(body, 0, body.Length);
            ctx.Response.Close();
        }
    }
}
