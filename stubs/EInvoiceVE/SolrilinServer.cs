// Stand-in for the Solrilin e-invoicing API (003_GarreTec GarreTec.Solrilin.Envio): routes "account/login",
// "Factura/Send", "Factura/Status", "Factura/GetPDFById/{id}" and the PDF download, with the JSON shapes that Envio
// sends and reads. It logs in the one user it is given (with one series "A"), checks each invoice it receives,
// assigns the control number when the document is first found processed by a status query (the first query of a
// document finds it still in process), and serves a PDF rendered from the stored invoice.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;

namespace EInvoiceStubs
{
    public class SolrilinServer : LoopbackServer
    {
        class Doc { public string Id; public JObject Sent; public int Queries; public int Control; }

        readonly string username, password;
        public string SeriesStrongId { get; } = Guid.NewGuid().ToString();
        readonly HashSet<string> tokens = new HashSet<string>();
        readonly List<Doc> docs = new List<Doc>();
        int lastControl;

        public SolrilinServer(string baseUrl, string username, string password) : base(baseUrl)
        {
            this.username = username;
            this.password = password;
        }

        protected override Reply Handle(Received r)
        {
            if (r.Path == "account/login")
            {
                if ((string)r.Json["username"] != username || (string)r.Json["password"] != password)
                    return Reply.Json(200, new { userName = (string)r.Json["username"], accessToken = (string)null, information = new[] { "Usuario o contraseña inválidos" } });
                var token = Guid.NewGuid().ToString("N");
                tokens.Add(token);
                return Reply.Json(200, new { userName = username, accessToken = token, refreshToken = Guid.NewGuid().ToString("N"), series = new[] { new { name = "A", strongId = SeriesStrongId } }, templates = new object[0], information = new string[0], environment = "dev" });
            }
            if (r.Path.StartsWith("pdf/"))
            {
                var pdf = docs.FirstOrDefault(d => d.Id + ".pdf" == r.Path.Substring(4));
                return pdf == null ? Reply.Json(404, new { hasErrors = true }) : new Reply { ContentType = "application/pdf", Body = RenderPdf(pdf) };
            }
            if (r.Authorization == null || !tokens.Contains(r.Authorization.Replace("Bearer ", "")))
                return Reply.Json(401, new { hasErrors = true, errors = new[] { new { message = "Unauthorized" } } });

            if (r.Path == "Factura/Send")
            {
                var sent = (JObject)r.Json;
                var errors = new List<string>();
                if ((string)sent["SerieStrongId"] != SeriesStrongId) errors.Add("Serie no encontrada");
                if (string.IsNullOrEmpty((string)sent["FiscalRegistry"])) errors.Add("FiscalRegistry es requerido");
                if (!(sent["Details"] is JArray det) || det.Count == 0) errors.Add("Details es requerido");
                if (docs.Any(d => (long)d.Sent["Number"] == (long)sent["Number"] && (string)d.Sent["DocumentType"] == (string)sent["DocumentType"]))
                    errors.Add("NEI, la factura ya existe");
                if (errors.Count > 0)
                    return Reply.Json(400, new { Result = (string)null, HasErrors = true, Errors = errors.Select(e => new { Message = e, Number = (long)sent["Number"], DocumentType = (string)sent["DocumentType"] }), Information = new string[0] });
                var doc = new Doc { Id = Guid.NewGuid().ToString(), Sent = sent };
                docs.Add(doc);
                return Reply.Json(200, new { Result = doc.Id, HasErrors = false, Errors = new object[0], Information = new[] { "Factura recibida" }, Success = new[] { doc.Id } });
            }
            if (r.Path == "Factura/Status")
            {
                var doc = docs.FirstOrDefault(d => (long)d.Sent["Number"] == (long)r.Json["code"] && (string)d.Sent["DocumentType"] == (string)r.Json["type"]);
                if (doc == null || doc.Queries++ == 0)
                    return Reply.Json(200, new { result = new object[0], hasErrors = doc == null });
                if (doc.Control == 0) doc.Control = ++lastControl;
                return Reply.Json(200, new { result = new[] { Result(doc) }, hasErrors = false });
            }
            if (r.Path.StartsWith("Factura/GetPDFById/"))
            {
                var doc = docs.FirstOrDefault(d => d.Id == r.Path.Substring("Factura/GetPDFById/".Length));
                return doc == null ? Reply.Json(404, new { result = (object)null, hasErrors = true }) : Reply.Json(200, new { result = Result(doc), hasErrors = false });
            }
            return null;
        }

        object Result(Doc d) => new
        {
            strongId = d.Id,
            control = d.Control,
            number = (long)d.Sent["Number"],
            emissionDate = (DateTime)d.Sent["EmissionDateAndTime"],
            documentType = (string)d.Sent["DocumentType"],
            name = (string)d.Sent["Name"],
            total = (decimal)d.Sent["GrandTotal"],
            currency = (string)d.Sent["Currency"],
            annulled = false,
            url = BaseUrl + "pdf/" + d.Id + ".pdf"
        };

        /// <summary>The PDF file the download route serves for a document.</summary>
        static byte[] RenderPdf(Doc d) => Encoding.ASCII.GetBytes($"%PDF-1.4\n% Factura {d.Sent["Number"]} Control {d.Control} Total {d.Sent["GrandTotal"]}\n%%EOF\n");
    }
}
