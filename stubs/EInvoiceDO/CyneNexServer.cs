// Stand-in for the CyneNex e-CF API (007_TelteVan TelteVan.CyneNex.Envio): routes "login", "enviar" and "estatus"
// below the base URL, with the JSON shapes that Envio sends and reads. It issues tokens for the one user and RNC it
// is given; "enviar" checks the document (problem-details reply on a malformed one, like an ASP.NET API), keeps it
// and returns it as XML; "estatus" accepts or rejects the kept document by the e-CF rules it checks.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;

namespace EInvoiceStubs
{
    public class CyneNexServer : LoopbackServer
    {
        static readonly string[] tipos = { "31", "32", "33", "34", "41", "43", "44", "45", "46", "47" };
        readonly string usuario, clave, rnc;
        readonly HashSet<string> tokens = new HashSet<string>();
        readonly Dictionary<string, JObject> docs = new Dictionary<string, JObject>();

        public CyneNexServer(string baseUrl, string usuario, string clave, string rnc) : base(baseUrl)
        {
            this.usuario = usuario;
            this.clave = clave;
            this.rnc = rnc;
        }

        protected override Reply Handle(Received r)
        {
            var body = (JObject)r.Json;
            if (r.Path == "login")
            {
                if ((string)body["usuario"] != usuario || (string)body["clave"] != clave || (string)body["rnc"] != rnc)
                    return Reply.Json(401, new { codigo = 401, mensaje = "Credenciales inválidas" });
                var token = Guid.NewGuid().ToString("N");
                tokens.Add(token);
                return Reply.Json(200, new { token, fechaExpiracion = DateTime.Now.AddHours(1).ToString("s"), codigo = 0, mensaje = "OK" });
            }
            if (r.Path != "enviar" && r.Path != "estatus") return null;
            if (!tokens.Contains((string)body["Token"] ?? ""))
                return Reply.Json(401, new { type = "https://tools.ietf.org/html/rfc7235#section-3.1", title = "Unauthorized", status = 401, traceId = Guid.NewGuid().ToString() });

            if (r.Path == "estatus")
            {
                if (!docs.TryGetValue((string)body["NCF"] ?? "", out var doc))
                    return Reply.Json(200, new { codigo = 0, mensaje = "No encontrado", procesado = false, observaciones = new[] { new { codigo = 404, mensaje = "e-NCF no recibido" } } });
                var obs = Rejections(doc);
                if (obs.Count > 0)
                    return Reply.Json(200, new { codigo = 2, mensaje = "Rechazado", procesado = false, observaciones = obs.Select(o => new { codigo = o.Key, mensaje = o.Value }) });
                var ncf = (string)doc["Encabezado"]["IdentificacionDocumento"]["NCF"];
                var text = $"e-CF {ncf} RNC {rnc} Total {doc["Encabezado"]["Totales"]["MontoTotal"]}";
                return Reply.Json(200, new { codigo = 1, mensaje = "Aceptado", procesado = true, archivo = Convert.ToBase64String(Encoding.UTF8.GetBytes(text)), observaciones = new object[0] });
            }

            var ecf = (JObject)body["DocumentoElectronico"];
            var errors = new Dictionary<string, string[]>();
            var id = ecf?["Encabezado"]?["IdentificacionDocumento"];
            var sNcf = (string)id?["NCF"] ?? "";
            if (sNcf.Length != 13 || !sNcf.StartsWith("E")) errors["NCF"] = new[] { "El e-NCF debe tener 13 caracteres y empezar por E" };
            if (!tipos.Contains((string)id?["TipoDocumento"])) errors["TipoDocumento"] = new[] { $"Tipo de e-CF inválido: {(string)id?["TipoDocumento"]}" };
            if ((string)ecf?["Encabezado"]?["Emisor"]?["RNC"] != rnc) errors["Emisor.RNC"] = new[] { "El RNC del emisor no corresponde al usuario" };
            if (!(ecf?["DetallesItems"] is JArray items) || items.Count == 0) errors["DetallesItems"] = new[] { "Se requiere al menos un ítem" };
            if (errors.Count > 0)
                return Reply.Json(400, new { type = "https://tools.ietf.org/html/rfc7231#section-6.5.1", title = "One or more validation errors occurred.", status = 400, traceId = Guid.NewGuid().ToString(), errors });
            if (docs.ContainsKey(sNcf))
                return Reply.Json(200, new { procesado = false, codigo = 2, mensaje = $"El e-NCF {sNcf} ya fue enviado" });
            docs[sNcf] = ecf;
            var xml = new XElement("ECF", JsonToXml(ecf).Elements()).ToString();
            return Reply.Json(200, new { xmlBase64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(xml)), procesado = true, codigo = 1, mensaje = "Recibido" });
        }

        /// <summary>DGII rules checked on acceptance: sequence expiry for fiscal-credit types, totals adding up.</summary>
        static Dictionary<int, string> Rejections(JObject doc)
        {
            var obs = new Dictionary<int, string>();
            var id = doc["Encabezado"]["IdentificacionDocumento"];
            if ((string)id["TipoDocumento"] != "32" && string.IsNullOrEmpty((string)id["FechaVencimientoSecuencia"]))
                obs[1] = "FechaVencimientoSecuencia es requerida";
            var tot = doc["Encabezado"]["Totales"];
            var items = ((JArray)doc["DetallesItems"]).Sum(i => Num(i["Monto"]));
            var total = Num(tot["MontoTotal"]);
            if (Math.Abs(items - Num(doc["DescuentosORecargos"]?[0]?["Monto"]) + Num(tot["TotalITBIS"]) - total) > 0.01m)
                obs[2] = $"MontoTotal {total} no corresponde a la suma de los ítems más ITBIS";
            return obs;
        }

        static decimal Num(JToken t) => t == null || t.Type == JTokenType.Null ? 0 : decimal.Parse((string)t, NumberStyles.Number, CultureInfo.InvariantCulture);

        static XElement JsonToXml(JToken t, string name = "ECF")
        {
            if (t is JObject o) return new XElement(name, o.Properties().Where(p => p.Value.Type != JTokenType.Null).Select(p => JsonToXml(p.Value, p.Name)));
            if (t is JArray a) return new XElement(name, a.Select(i => JsonToXml(i, name.TrimEnd('s'))));
            return new XElement(name, (string)t);
        }
    }
}
