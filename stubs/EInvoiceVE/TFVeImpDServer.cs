// Stand-in for the TFVeImpD digital-invoicing API (003_GarreTec GarreTec.TFVeImpD.Envio): routes "autenticacion",
// "enviar" and "generar_representacion" below the base URL, with the JSON shapes that Envio sends and reads.
// It issues bearer tokens for the one user it is given, assigns control numbers in sequence to the documents it
// accepts, refuses a document number already issued, and renders a printable file from the stored document.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;

namespace EInvoiceStubs
{
    public class TFVeImpDServer : LoopbackServer
    {
        readonly string usuario, clave;
        readonly HashSet<string> tokens = new HashSet<string>();
        readonly Dictionary<string, JObject> issued = new Dictionary<string, JObject>();
        int lastControl;

        public TFVeImpDServer(string baseUrl, string usuario, string clave) : base(baseUrl)
        {
            this.usuario = usuario;
            this.clave = clave;
        }

        protected override Reply Handle(Received r)
        {
            if (r.Path == "autenticacion")
            {
                var body = (JObject)r.Json;
                if ((string)body["usuario"] != usuario || (string)body["clave"] != clave)
                    return Reply.Json(401, new { codigo = 401, mensaje = "Usuario o clave inválidos" });
                var token = Guid.NewGuid().ToString("N");
                tokens.Add(token);
                return Reply.Json(200, new { codigo = 200, mensaje = "Autenticación exitosa", token, expiracion = DateTime.Now.AddHours(1) });
            }
            if (r.Path != "enviar" && r.Path != "generar_representacion") return null;
            if (r.Authorization == null || !r.Authorization.StartsWith("Bearer ") || !tokens.Contains(r.Authorization.Substring(7)))
                return Reply.Json(401, new { codigo = "401", mensaje = "Token inválido o vencido" });

            if (r.Path == "generar_representacion")
            {
                var key = Key((JObject)r.Json);
                if (!issued.TryGetValue(key, out var doc))
                    return Reply.Json(200, new { codigo = "404", mensaje = "Documento no encontrado: " + key });
                var text = $"{key} Control {doc["numeroControl"]} Total {doc["documentoElectronico"]["encabezado"]["totales"]["totalAPagar"]}";
                return Reply.Json(200, new { codigo = "201", mensaje = "Representación generada", archivo = Convert.ToBase64String(Encoding.UTF8.GetBytes(text)) });
            }

            var sent = (JObject)r.Json;
            var ident = (JObject)sent["documentoElectronico"]?["encabezado"]?["identificacionDocumento"];
            var validaciones = new List<string>();
            if (ident == null) validaciones.Add("identificacionDocumento es requerido");
            else if (issued.ContainsKey(Key(ident))) validaciones.Add("El documento " + Key(ident) + " ya fue emitido");
            if (!(sent["documentoElectronico"]?["detallesItems"] is JArray items) || items.Count == 0) validaciones.Add("detallesItems es requerido");
            if (string.IsNullOrEmpty((string)sent["documentoElectronico"]?["encabezado"]?["comprador"]?["razonSocial"])) validaciones.Add("comprador.razonSocial es requerido");
            if (validaciones.Count > 0)
                return Reply.Json(200, new { codigo = "400", mensaje = "Documento con errores", validaciones });

            var numeroControl = "00-" + (++lastControl).ToString("D8");
            sent["numeroControl"] = numeroControl;
            issued[Key(ident)] = sent;
            var now = DateTime.Now;
            return Reply.Json(200, new
            {
                codigo = "201",
                mensaje = "Documento emitido",
                resultado = new
                {
                    imprentaDigital = "Imprenta digital de prueba",
                    autorizado = "Autorizado " + numeroControl,
                    serie = (string)ident["serie"],
                    tipoDocumento = (string)ident["tipoDocumento"],
                    numeroDocumento = (string)ident["numeroDocumento"],
                    numeroControl,
                    fechaAsignacion = now.ToString("yyyy-MM-dd"),
                    horaAsignacion = now.ToString("HH:mm:ss"),
                    urlConsulta = BaseUrl + "consulta/" + numeroControl
                }
            });
        }

        static string Key(JObject o) => $"{(string)o["serie"]}/{(string)o["tipoDocumento"]}/{(string)o["numeroDocumento"]}";
    }
}
