// Stand-in for the CYTAVIA e-invoice provider (its emission and attachments SOAP services,
// BasicHttpBinding SOAP 1.1 with tempuri.org actions, and its REST numbering query). It keeps the
// documents it receives, checks them, derives each CUFE from the document's own fields and answers
// with reply elements in DataContract (ordinal) order.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace EInvoiceCO
{
    public class CytaviaStandIn : LoopbackHttp
    {
        public class Numeracion
        {
            public string Prefijo;
            public long Desde, Hasta;
            public DateTime FechaDesde, FechaHasta;
            public string ClaveTecnica;
            public int Activo = 1;
        }

        public class Documento
        {
            public string Numero, Cufe;
            public XElement Factura;
            public string Adjuntos;
        }

        public class Adjunto
        {
            public string NumeroDocumento, Nombre, Formato, Enviar;
            public string[] Email;
            public byte[] Archivo;
        }

        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Tempuri = "http://tempuri.org/";
        static readonly XNamespace Xsi = "http://www.w3.org/2001/XMLSchema-instance";
        static readonly XNamespace Arrays = "http://schemas.microsoft.com/2003/10/Serialization/Arrays";
        const string NsResponse = "http://schemas.datacontract.org/2004/07/ServiceSoap.UBL2._0.Response";

        readonly string usuario, clave, nit;
        public List<Numeracion> Numeraciones { get; }
        /// <summary>Accepted documents by number (prefix + consecutive).</summary>
        public Dictionary<string, Documento> Recibidos { get; } = new Dictionary<string, Documento>();
        public List<Adjunto> Adjuntos { get; } = new List<Adjunto>();
        /// <summary>Every SOAP operation called, in order.</summary>
        public List<string> Operaciones { get; } = new List<string>();

        public CytaviaStandIn(string baseUrl, string usuario, string clave, string nit, params Numeracion[] numeraciones) : base(baseUrl)
        {
            this.usuario = usuario;
            this.clave = clave;
            this.nit = nit;
            Numeraciones = numeraciones.ToList();
        }

        protected override void Handle(HttpListenerContext ctx, string body)
        {
            if (ctx.Request.Url.AbsolutePath.EndsWith("/ObtenerNumeraciones"))
            {
                Reply(ctx, 200, "application/json", ObtenerNumeraciones(JObject.Parse(body)));
                return;
            }
            var action = (ctx.Request.Headers["SOAPAction"] ?? "").Trim('"');
            var call = XDocument.Parse(body).Root.Element(Soap + "Body").Elements().First();
            var op = call.Name.LocalName;
            if (action != "http://tempuri.org/IService/" + op)
            {
                // A mismatched action, like an operation not served below, gets HTTP 500 with a
                // plain-text body. A WCF service answers such calls with a SOAP fault envelope, so
                // a client that reads the fault finds no fault element here.
                Reply(ctx, 500, "text/xml; charset=utf-8", "SOAPAction " + action + " does not match " + op);
                return;
            }
            Operaciones.Add(op);
            var p = call.Elements().ToDictionary(e => e.Name.LocalName);
            bool ok = Txt(p, "tokenEmpresa") == usuario && Txt(p, "tokenPassword") == clave;
            Dictionary<string, object> r;
            switch (op)
            {
                case "Enviar": r = ok ? Enviar(p["factura"], Txt(p, "adjuntos")) : Denegado(401); break;
                case "EstadoDocumento": r = ok ? Estado(Txt(p, "documento")) : Denegado(401); break;
                case "DescargaPDF": r = ok ? Descarga(Txt(p, "documento"), true) : Denegado(401); break;
                case "DescargaXML": r = ok ? Descarga(Txt(p, "documento"), false) : Denegado(401); break;
                case "FoliosRestantes": r = ok ? Folios() : Denegado(101); break;
                case "CargarAdjuntos": r = ok ? CargarAdjuntos(p["adjunto"]) : Denegado(401); break;
                default:
                    Reply(ctx, 500, "text/xml; charset=utf-8", "Operation not served: " + op);
                    return;
            }
            Reply(ctx, 200, "text/xml; charset=utf-8", Envelope(op, r));
        }

        static string Txt(Dictionary<string, XElement> p, string name) => p.TryGetValue(name, out var e) ? e.Value : null;
        static string Val(XElement e, string name) => e?.Elements().FirstOrDefault(x => x.Name.LocalName == name)?.Value;
        static IEnumerable<XElement> Items(XElement e, string name)
            => e?.Elements().FirstOrDefault(x => x.Name.LocalName == name)?.Elements() ?? Enumerable.Empty<XElement>();

        static Dictionary<string, object> Denegado(int codigo)
            => new Dictionary<string, object> { ["codigo"] = codigo, ["mensaje"] = "Token de empresa o contraseña no válidos", ["resultado"] = "Error" };

        Dictionary<string, object> Enviar(XElement f, string adjuntos)
        {
            var consecutivo = Val(f, "consecutivoDocumento") ?? "";
            var rango = (Val(f, "rangoNumeracion") ?? "").Split('-');
            var numero = rango[0] + consecutivo;
            if (Recibidos.ContainsKey(numero))
                return new Dictionary<string, object>
                {
                    ["codigo"] = 114, ["consecutivoDocumento"] = consecutivo, ["resultado"] = "Error",
                    ["mensaje"] = "La factura ya se encuentra ingresada en el sistema: " + numero
                };

            var errores = new List<string>();
            var num = Numeraciones.FirstOrDefault(n => rango.Length == 2 && n.Prefijo == rango[0] && n.Desde.ToString() == rango[1]);
            if (num == null)
                errores.Add("Rango de numeración [" + string.Join("-", rango) + "] no registrado");
            else if (!long.TryParse(consecutivo, out var c) || c < num.Desde || c > num.Hasta)
                errores.Add("Consecutivo [" + consecutivo + "] fuera del rango " + num.Desde + "-" + num.Hasta);
            if (string.IsNullOrEmpty(Val(f.Elements().FirstOrDefault(x => x.Name.LocalName == "cliente"), "numeroDocumento")))
                errores.Add("cliente.numeroDocumento es obligatorio");
            var lineas = Items(f, "detalleDeFactura").ToList();
            if (lineas.Count.ToString() != Val(f, "totalProductos"))
                errores.Add("totalProductos [" + Val(f, "totalProductos") + "] no coincide con las " + lineas.Count + " líneas");
            var suma = lineas.Sum(l => Dec(Val(l, "precioTotalSinImpuestos")));
            if (suma != Dec(Val(f, "totalSinImpuestos")))
                errores.Add("totalSinImpuestos [" + Val(f, "totalSinImpuestos") + "] no es la suma de las líneas [" + suma + "]");
            if (errores.Count > 0)
                return new Dictionary<string, object>
                {
                    ["codigo"] = 400, ["consecutivoDocumento"] = consecutivo, ["resultado"] = "Error",
                    ["mensaje"] = "Documento con errores en campos mandatorios.", ["mensajesValidacion"] = errores.ToArray()
                };

            var cliente = f.Elements().First(x => x.Name.LocalName == "cliente");
            var cufe = Sha384(numero, Val(f, "fechaEmision"), Val(f, "totalSinImpuestos"), Val(f, "totalMonto"),
                nit, Val(cliente, "numeroDocumento"), num.ClaveTecnica);
            Recibidos[numero] = new Documento { Numero = numero, Cufe = cufe, Factura = f, Adjuntos = adjuntos };
            return new Dictionary<string, object>
            {
                ["codigo"] = 200, ["consecutivoDocumento"] = consecutivo, ["cufe"] = cufe, ["esValidoDian"] = true,
                ["fechaRespuesta"] = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), ["hash"] = Sha384(cufe),
                ["mensaje"] = "Documento procesado correctamente", ["nombre"] = numero, ["resultado"] = "Procesado",
                ["qr"] = "NumFac:" + numero + " CUFE:" + cufe
            };
        }

        Dictionary<string, object> Estado(string documento)
        {
            if (!Recibidos.TryGetValue(documento ?? "", out var d))
                return new Dictionary<string, object> { ["codigo"] = 404, ["mensaje"] = "Documento [" + documento + "] no encontrado", ["resultado"] = "Error" };
            return new Dictionary<string, object>
            {
                ["codigo"] = 200, ["consecutivo"] = d.Numero, ["cufe"] = d.Cufe, ["esValidoDIAN"] = true,
                ["mensaje"] = "Documento encontrado", ["resultado"] = "Procesado"
            };
        }

        Dictionary<string, object> Descarga(string documento, bool pdf)
        {
            if (!Recibidos.TryGetValue(documento ?? "", out var d))
                return new Dictionary<string, object> { ["codigo"] = 404, ["mensaje"] = "Documento [" + documento + "] no encontrado", ["resultado"] = "Error" };
            var bytes = pdf ? Pdf(new[] { "Factura " + d.Numero, "CUFE " + d.Cufe, "Total " + Val(d.Factura, "totalMonto") })
                            : Encoding.UTF8.GetBytes(d.Factura.ToString());
            return new Dictionary<string, object> { ["codigo"] = 200, ["documento"] = Convert.ToBase64String(bytes), ["mensaje"] = "OK", ["resultado"] = "Procesado" };
        }

        Dictionary<string, object> Folios()
        {
            long total = Numeraciones.Where(n => n.Activo == 1).Sum(n => n.Hasta - n.Desde + 1);
            return new Dictionary<string, object> { ["codigo"] = 200, ["foliosRestantes"] = (int)(total - Recibidos.Count), ["mensaje"] = "OK" };
        }

        Dictionary<string, object> CargarAdjuntos(XElement a)
        {
            var numero = Val(a, "numeroDocumento");
            if (!Recibidos.ContainsKey(numero ?? ""))
                return new Dictionary<string, object> { ["codigo"] = 404, ["mensaje"] = "Documento [" + numero + "] no encontrado" };
            var archivo = Convert.FromBase64String(Val(a, "archivo") ?? "");
            if (archivo.Length == 0)
                return new Dictionary<string, object> { ["codigo"] = 400, ["mensaje"] = "Archivo vacío" };
            var adj = new Adjunto
            {
                NumeroDocumento = numero, Nombre = Val(a, "nombre"), Formato = Val(a, "formato"), Enviar = Val(a, "enviar"),
                Email = Items(a, "email").Select(e => e.Value).ToArray(), Archivo = archivo
            };
            Adjuntos.Add(adj);
            return new Dictionary<string, object>
            {
                ["codigo"] = 200,
                ["mensaje"] = "Adjunto " + adj.Nombre + "." + adj.Formato + " cargado" + (adj.Enviar == "S" ? " y enviado a " + string.Join(",", adj.Email) : "")
            };
        }

        string ObtenerNumeraciones(JObject q)
        {
            if ((string)q["identificacionCliente"] != nit || (string)q["usuario"] != usuario || (string)q["clave"] != clave)
                return JsonConvert.SerializeObject(new { Codigo = 401, Resultado = "Error", Mensaje = "No autorizado", Errores = new[] { "Usuario, clave o identificación no válidos" } });
            return JsonConvert.SerializeObject(new
            {
                Codigo = 200, Resultado = "Procesado", Mensaje = "", Nit = nit,
                Numeraciones = Numeraciones.Select((n, i) => new
                {
                    IdNumeracion = i + 1, n.Prefijo, NumeroDesde = n.Desde, NumeroHasta = n.Hasta, NumeroInicial = n.Desde,
                    n.FechaDesde, n.FechaHasta, n.ClaveTecnica, TipoDocumento = "01", n.Activo
                })
            });
        }

        /// <summary>SOAP 1.1 reply {op}Response/{op}Result, members in ordinal order, nulls left out.</summary>
        static string Envelope(string op, Dictionary<string, object> members)
        {
            // Null members are left out rather than written as elements with i:nil="true", which
            // DataContractSerializer does by default. A WCF client reading the reply still gets
            // null for a missing optional member either way.
            XNamespace a = NsResponse;
            var result = new XElement(Tempuri + op + "Result",
                new XAttribute(XNamespace.Xmlns + "a", a), new XAttribute(XNamespace.Xmlns + "i", Xsi),
                members.Where(m => m.Value != null).OrderBy(m => m.Key, StringComparer.Ordinal).Select(m =>
                    m.Value is string[] arr
                        ? new XElement(a + m.Key, new XAttribute(XNamespace.Xmlns + "b", Arrays), arr.Select(s => new XElement(Arrays + "string", s)))
                        : new XElement(a + m.Key, m.Value is bool b ? (b ? "true" : "false") : Convert.ToString(m.Value, System.Globalization.CultureInfo.InvariantCulture))));
            var env = new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Soap),
                new XElement(Soap + "Body", new XElement(Tempuri + op + "Response", new XAttribute("xmlns", Tempuri.NamespaceName), result)));
            return env.ToString(SaveOptions.DisableFormatting);
        }
    }
}
