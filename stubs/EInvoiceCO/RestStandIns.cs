// Stand-ins for the eMision and Propio e-invoice REST services (JSON over HTTP, bearer token). Each
// keeps the documents it accepts, checks what it receives (customer, lines, totals, duplicates) and
// derives the document's UUID/CUFE from its own fields.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace EInvoiceCO
{
    /// <summary>Common checks of an APIDIAN-style JSON document (number, prefix, customer, lines, totals).</summary>
    public abstract class RestDocStandIn : LoopbackHttp
    {
        protected readonly string token;
        /// <summary>Accepted documents by prefix + number.</summary>
        public Dictionary<string, JObject> Recibidos { get; } = new Dictionary<string, JObject>();
        public Dictionary<string, string> Cufes { get; } = new Dictionary<string, string>();

        protected RestDocStandIn(string baseUrl, string token) : base(baseUrl) { this.token = token; }

        protected static string Numero(JObject d) => (string)d["prefix"] + (string)d["number"];

        protected static List<JToken> Lineas(JObject d)
            => (d["invoice_lines"] ?? d["credit_note_lines"] ?? d["debit_note_lines"])?.Children().ToList() ?? new List<JToken>();

        /// <summary>Field errors of the document: customer id, lines, and the lines' sum against the totals.</summary>
        protected static List<string> Errores(JObject d)
        {
            var errores = new List<string>();
            var id = (string)d.SelectToken("customer.identification_number");
            if (string.IsNullOrEmpty(id) || id == "0")
                errores.Add("customer.identification_number es obligatorio");
            var lineas = Lineas(d);
            if (lineas.Count == 0)
                errores.Add("El documento no tiene líneas");
            var suma = lineas.Sum(l => (decimal?)l["line_extension_amount"] ?? 0m);
            var total = (decimal?)d.SelectToken("legal_monetary_totals.line_extension_amount") ?? 0m;
            if (suma != total)
                errores.Add("Regla: FAU04, Rechazo: legal_monetary_totals.line_extension_amount [" + total + "] no es la suma de las líneas [" + suma + "]");
            return errores;
        }

        protected string Aceptar(JObject d, string clave)
        {
            var numero = Numero(d);
            var cufe = Sha384(numero, d["date"] ?? d["IssueDate"], d.SelectToken("legal_monetary_totals.line_extension_amount"),
                d.SelectToken("legal_monetary_totals.payable_amount"), d.SelectToken("customer.identification_number"), clave);
            Recibidos[numero] = d;
            Cufes[numero] = cufe;
            return cufe;
        }

        protected byte[] PdfDe(string numero)
            => Pdf(new[] { "Documento " + numero, "CUFE " + Cufes[numero], "Total " + Recibidos[numero].SelectToken("legal_monetary_totals.payable_amount") });

        protected static void Json(HttpListenerContext ctx, int status, object o)
            => Reply(ctx, status, "application/json", JsonConvert.SerializeObject(o));
    }

    /// <summary>
    /// Stand-in for the eMision REST service: POST v2/invoice, v2/creditnote/ and email with
    /// "Authorization: Bearer token".
    /// </summary>
    public class EMisionStandIn : RestDocStandIn
    {
        /// <summary>E-mail requests accepted, as received.</summary>
        public List<JObject> Correos { get; } = new List<JObject>();

        public EMisionStandIn(string baseUrl, string token) : base(baseUrl, token) { }

        protected override void Handle(HttpListenerContext ctx, string body)
        {
            if (ctx.Request.Headers["Authorization"] != "Bearer " + token)
            {
                Json(ctx, 401, new { message = "Unauthorized" });
                return;
            }
            var path = ctx.Request.Url.AbsolutePath.TrimEnd('/');
            var d = JObject.Parse(body);
            if (path.EndsWith("/email")) Correo(ctx, d);
            else if (path.EndsWith("/v2/invoice") || path.EndsWith("/v2/creditnote")) Documento(ctx, d);
            else Json(ctx, 404, new { message = "Not found: " + path });
        }

        void Documento(HttpListenerContext ctx, JObject d)
        {
            var numero = Numero(d);
            if (Cufes.TryGetValue(numero, out var previo))
            {
                Json(ctx, 400, new
                {
                    status = "error", message = "Documento rechazado",
                    document = new { number = numero, statusCode = 99, uuid = previo, errors = new[] { "Regla: 90, Rechazo: Documento procesado anteriormente (Duplicada)" } }
                });
                return;
            }
            var errores = Errores(d);
            if (errores.Count > 0)
            {
                Json(ctx, 400, new { status = "error", message = "Documento con errores", document = new { number = numero, statusCode = 99, errors = errores } });
                return;
            }
            var uuid = Aceptar(d, token);
            Json(ctx, 201, new
            {
                status = "success", message = "Documento procesado",
                document = new
                {
                    number = numero, statusCode = 200, statusDescription = "Procesado Correctamente", uuid, errors = new string[0],
                    attachedDocumentBase64Bytes = Convert.ToBase64String(Encoding.UTF8.GetBytes("<AttachedDocument><UUID>" + uuid + "</UUID>" + d.ToString(Formatting.None) + "</AttachedDocument>")),
                    pdfBase64Bytes = Convert.ToBase64String(PdfDe(numero))
                }
            });
        }

        void Correo(HttpListenerContext ctx, JObject d)
        {
            var errores = new List<object>();
            foreach (var to in d.SelectTokens("personalizations[*].to[*].email"))
                if (!((string)to ?? "").Contains("@")) errores.Add(new { message = "Correo destino no válido: " + to, field = "to" });
            var uuid = (string)d.SelectToken("personalizations[0].dynamic_template_data.body.uuid");
            if (!Cufes.ContainsValue(uuid ?? "")) errores.Add(new { message = "UUID [" + uuid + "] no corresponde a un documento emitido", field = "uuid" });
            if (errores.Count > 0)
            {
                Json(ctx, 400, new { message = "Correo no enviado", errors = errores });
                return;
            }
            Correos.Add(d);
            Json(ctx, 200, new { message = "Correo enviado a " + string.Join(",", d.SelectTokens("personalizations[*].to[*].email")), errors = new object[0] });
        }
    }

    /// <summary>
    /// Stand-in for the Propio provider's REST API: POST {base}invoice | credit-note | debit-note
    /// with "X-Authorization: Bearer token", and GET anexo/{company}/?jwt=TYPE&amp;numero=N/pdf for the PDF.
    /// </summary>
    public class PropioStandIn : RestDocStandIn
    {
        readonly string empresa;

        public PropioStandIn(string baseUrl, string token, string empresa) : base(baseUrl, token) { this.empresa = empresa; }

        protected override void Handle(HttpListenerContext ctx, string body)
        {
            var path = ctx.Request.Url.AbsolutePath;
            if (ctx.Request.HttpMethod == "GET" && path.StartsWith("/anexo/"))
            {
                var pedido = (ctx.Request.QueryString["numero"] ?? "").Replace("/pdf", "");
                if (path.Trim('/') == "anexo/" + empresa && Cufes.ContainsKey(pedido))
                    Reply(ctx, 200, "application/pdf", PdfDe(pedido));
                else
                    Json(ctx, 404, new { message = "Documento no encontrado" });
                return;
            }
            if (ctx.Request.Headers["X-Authorization"] != "Bearer " + token)
            {
                Json(ctx, 401, new { message = "Unauthenticated." });
                return;
            }
            var d = JObject.Parse(body);
            var faltan = new List<string>();
            if ((long?)d.SelectToken("customer.identification_number") is null or 0) faltan.Add("customer.identification_number");
            if (Lineas(d).Count == 0) faltan.Add("invoice_lines");
            if (faltan.Count > 0)
            {
                Json(ctx, 400, new { message = "The given data was invalid.", errors = faltan.ToDictionary(f => f, f => new[] { "The " + f + " field is required." }) });
                return;
            }
            var numero = Numero(d);
            var errores = Errores(d);
            if (Cufes.ContainsKey(numero)) errores.Add("Regla: 90, Rechazo: Documento " + numero + " procesado anteriormente.");
            string cufe = errores.Count == 0 ? Aceptar(d, empresa) : null;
            Json(ctx, 200, new
            {
                message = errores.Count == 0 ? "Documento " + numero + " generado con éxito" : "Documento " + numero + " rechazado",
                ResponseDian = new { Envelope = new { Body = new { SendBillSyncResponse = new { SendBillSyncResult = new
                {
                    ErrorMessage = errores.Count == 0 ? null : new { @string = string.Join(" ", errores) },
                    IsValid = errores.Count == 0,
                    StatusCode = errores.Count == 0 ? "00" : "99",
                    StatusDescription = errores.Count == 0 ? "Procesado Correctamente." : "Documento con errores en campos mandatorios.",
                    XmlDocumentKey = cufe
                } } } } },
                invoicexml = cufe == null ? null : Convert.ToBase64String(Encoding.UTF8.GetBytes("<Invoice><UUID>" + cufe + "</UUID></Invoice>")),
                cufe,
                QRStr = cufe == null ? null : "NumFac:" + numero + "\nCUFE:" + cufe
            });
        }
    }
}
