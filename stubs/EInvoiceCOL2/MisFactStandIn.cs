// Stand-in for the misFact e-invoice REST API (Colombia; called by 009's misFact.vb, which can't reach it here):
// sign-in (Auth), invoice / credit-note post, document status and the printed copy upload (attachRG). It keeps
// the documents it receives, checks them and derives each document's id and CUFE/CUDE from its own fields.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using EInvoiceCO;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace EInvoiceCOL2
{
    public class MisFactStandIn : LoopbackHttp
    {
        /// <summary>A document status the stand-in answers for an accepted document (misFact.vb counts 72-74, 90, 92, 94 as accepted).</summary>
        public const int Aceptado = 74;

        readonly string usuario, clave, proveedor;
        readonly HashSet<string> tokens = new HashSet<string>();
        /// <summary>Accepted documents by DocumentId.</summary>
        public Dictionary<string, JObject> Documentos { get; } = new Dictionary<string, JObject>();
        /// <summary>Printed copies received (attachRG) by DocumentId: the uploaded file's part as text.</summary>
        public Dictionary<string, string> Adjuntos { get; } = new Dictionary<string, string>();

        public MisFactStandIn(string baseUrl, string usuario, string clave, string proveedor) : base(baseUrl)
        {
            this.usuario = usuario;
            this.clave = clave;
            this.proveedor = proveedor;
        }

        protected override void Handle(HttpListenerContext ctx, string body)
        {
            var q = ctx.Request.QueryString;
            var path = ctx.Request.Url.AbsolutePath;
            if (path.EndsWith("/Auth"))
            {
                if (q["Username"] != usuario || q["Password"] != clave) { Error(ctx, 401, "Usuario o contraseña no válidos"); return; }
                var token = Sha384(usuario, clave, Guid.NewGuid()).Substring(0, 40);
                tokens.Add(token);
                Reply(ctx, 200, "application/json", JsonConvert.SerializeObject(token));
                return;
            }
            var auth = ctx.Request.Headers["Authorization"] ?? "";
            if (!auth.StartsWith("Bearer ") || !tokens.Contains(auth.Substring(7))) { Error(ctx, 401, "Token no válido"); return; }
            if (q["provider"] != proveedor) { Error(ctx, 400, "Proveedor no registrado: " + q["provider"]); return; }

            if (path.EndsWith("/invoice/status"))
            {
                if (!Documentos.TryGetValue(q["documentId"] ?? "", out var d)) { Error(ctx, 404, "Documento no encontrado"); return; }
                var nota = d["NoteGeneralInformation"] != null;
                // The CUFE or CUDE this gives comes from the number, customer id, authorization
                // number and payable amount only. A real CUDE for a note is built from its own
                // field list rather than the invoice's authorization number. Neither value can be
                // compared with one a real service returns.
                var cufe = Clave(d);
                Reply(ctx, 200, "application/json", JsonConvert.SerializeObject(new
                {
                    DocumentStatus = Aceptado, StatusDate = DateTime.Now, DocumentNumber = Numero(d),
                    CUFE = nota ? "" : cufe, CUDE = nota ? cufe : "",
                    CustomerParty = (string)d.SelectToken("CustomerInformation.RegistrationName"),
                    CustomerPartyID = (string)d.SelectToken("CustomerInformation.Identification"),
                    DIANErrors = new object[0]
                }));
            }
            else if (path.EndsWith("/invoice/attachRG"))
            {
                var id = q["documentId"] ?? "";
                var parte = Regex.Match(body, "name=\"?GRPDF\"?[^\\r\\n]*\\r\\n(?:[^\\r\\n]+\\r\\n)*\\r\\n(.*?)\\r\\n--", RegexOptions.Singleline);
                if (!Documentos.ContainsKey(id)) { Error(ctx, 404, "Documento no encontrado"); return; }
                if (!parte.Success) { Error(ctx, 400, "Falta el archivo GRPDF"); return; }
                Adjuntos[id] = parte.Groups[1].Value;
                Reply(ctx, 200, "application/json", "true");
            }
            else if (path.EndsWith("/invoice") || path.EndsWith("/creditnote"))
            {
                var d = JObject.Parse(body);
                var errores = Errores(d, path.EndsWith("/creditnote"));
                if (errores.Count > 0) { Error(ctx, 400, string.Join("; ", errores)); return; }
                // The same document posted again keeps its id.
                var id = Sha384(proveedor, path, Numero(d)).Substring(0, 24);
                Documentos[id] = d;
                Reply(ctx, 200, "application/json", JsonConvert.SerializeObject(new { DocumentId = id }));
            }
            else Error(ctx, 404, "Ruta no servida: " + path);
        }

        static void Error(HttpListenerContext ctx, int status, string message)
            => Reply(ctx, status, "application/json", JsonConvert.SerializeObject(new { Message = message }));

        static string Numero(JObject d)
            => (string)(d.SelectToken("InvoiceGeneralInformation.InvoiceNumber") ?? d.SelectToken("NoteGeneralInformation.NoteNumber"));

        /// <summary>CUFE (invoice) or CUDE (note) from the document's number, customer, authorization and totals.</summary>
        static string Clave(JObject d)
            => Sha384(Numero(d), d.SelectToken("CustomerInformation.Identification"), d.SelectToken("InvoiceGeneralInformation.InvoiceAuthorizationNumber"),
                (string)(d.SelectToken("InvoiceTotal.PayableAmount") ?? d.SelectToken("NoteTotal.PayableAmount")));

        /// <summary>Field errors: number, customer id, lines, the lines' sum against the totals, a note's reference.</summary>
        static List<string> Errores(JObject d, bool nota)
        {
            var errores = new List<string>();
            var general = nota ? "NoteGeneralInformation" : "InvoiceGeneralInformation";
            var total = nota ? "NoteTotal" : "InvoiceTotal";
            if (d[general] == null) errores.Add(general + " es obligatorio");
            else if (string.IsNullOrEmpty(Numero(d)) || Numero(d) == "0") errores.Add(general + " sin número");
            if (string.IsNullOrEmpty((string)d.SelectToken("CustomerInformation.Identification"))) errores.Add("CustomerInformation.Identification es obligatorio");
            var lineas = d["ItemInformation"]?.Children().ToList() ?? new List<JToken>();
            if (lineas.Count == 0) errores.Add("ItemInformation sin líneas");
            var suma = lineas.Sum(l => (decimal?)l["LineExtensionAmount"] ?? 0m);
            if (suma != ((decimal?)d.SelectToken(total + ".LineExtensionAmount") ?? 0m))
                errores.Add(total + ".LineExtensionAmount no es la suma de las líneas [" + suma + "]");
            if (nota && string.IsNullOrEmpty((string)d.SelectToken("NoteGeneralInformation.CUFE"))) errores.Add("NoteGeneralInformation.CUFE de la factura referida es obligatorio");
            return errores;
        }
    }
}
