// Stand-in for the DispCol (fact.app) e-invoice web service WsEnviarDocumento (Colombia; called by 009's
// FiscalPrinterServicevb.DispCol.vb through its WCF client, BasicHttpBinding SOAP 1.1, XmlSerializer): the
// operation enviarDocumento. It keeps the documents it receives, checks the credentials and the document, derives
// the CUFE from the document's own fields and answers in the reply's element order.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Xml.Linq;
using EInvoiceCO;

namespace EInvoiceCOL2
{
    public class DispColStandIn : LoopbackHttp
    {
        /// <summary>estadoProceso of an accepted document (DispCol.vb takes 1 and 3 as accepted), and of a rejected one.</summary>
        public const int Procesado = 1, Rechazado = 2;

        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        const string Ns = "http://wsenviardocumento.webservice.dispapeles.com/";

        readonly string usuario, contrasenia, token;
        readonly long idEmpresa;
        /// <summary>Accepted documents by prefijo + consecutivo.</summary>
        public Dictionary<string, XElement> Recibidos { get; } = new Dictionary<string, XElement>();

        public DispColStandIn(string baseUrl, string usuario, string contrasenia, string token, long idEmpresa) : base(baseUrl)
        {
            this.usuario = usuario;
            this.contrasenia = contrasenia;
            this.token = token;
            this.idEmpresa = idEmpresa;
        }

        protected override void Handle(HttpListenerContext ctx, string body)
        {
            var action = (ctx.Request.Headers["SOAPAction"] ?? "").Trim('"');
            var call = XDocument.Parse(body).Root.Element(Soap + "Body").Elements().First();
            if (call.Name != XName.Get("enviarDocumento", Ns) || action != Ns + "WsEnviarDocumento/enviarDocumentoRequest")
            {
                Reply(ctx, 500, "text/xml; charset=utf-8", "Operation not served: " + call.Name + " " + action);
                return;
            }
            var d = call.Elements().First(e => e.Name.LocalName == "felCabezaDocumento");
            var numero = V(d, "prefijo") + V(d, "consecutivo");
            var errores = new List<string>();
            if (V(d, "usuario") != usuario || V(d, "contrasenia") != contrasenia || V(d, "token") != token || V(d, "idEmpresa") != idEmpresa.ToString())
                errores.Add("Credenciales de la empresa no válidas");
            if (!long.TryParse(V(d, "consecutivo"), out _)) errores.Add("consecutivo [" + V(d, "consecutivo") + "] no es numérico");
            var adquirente = L(d, "listaAdquirentes").FirstOrDefault();
            if (string.IsNullOrEmpty(V(adquirente, "numeroIdentificacion"))) errores.Add("listaAdquirentes.numeroIdentificacion es obligatorio");
            var lineas = L(d, "listaDetalle").Count();
            if (lineas == 0 || lineas.ToString() != V(d, "cantidadLineas")) errores.Add("cantidadLineas [" + V(d, "cantidadLineas") + "] no coincide con las " + lineas + " líneas");
            if (V(d, "tipodocumento") != "4" && !L(d, "listaFacturasModificadas").Any()) errores.Add("Una nota debe referir la factura modificada");

            var pago = d.Elements().FirstOrDefault(e => e.Name.LocalName == "pago");
            var r = new XElement("return");
            if (errores.Count == 0)
            {
                // Unlike a real CUFE, this hash takes the company id and the document type. It
                // leaves out the issue time, the tax amounts, the issuer's tax id, the technical
                // key and the environment code that the Colombian rule hashes. So the cufe
                // returned won't match a real one.
                var cufe = Sha384(numero, V(d, "fechafacturacion"), V(pago, "totalfactura"), V(adquirente, "numeroIdentificacion"), idEmpresa, V(d, "tipodocumento"));
                Recibidos[numero] = d;
                r.Add(new XElement("consecutivo", V(d, "consecutivo")), new XElement("cufe", cufe),
                    new XElement("descripcionProceso", "Documento " + numero + " procesado"), new XElement("estadoProceso", Procesado),
                    new XElement("prefijo", V(d, "prefijo")), new XElement("tipoDocumento", V(d, "tipodocumento")));
            }
            else
            {
                r.Add(new XElement("descripcionProceso", "Documento " + numero + " rechazado"), new XElement("estadoProceso", Rechazado));
                r.Add(errores.Select(e => new XElement("listaMensajesProceso", new XElement("codigoMensaje", "V"), new XElement("descripcionMensaje", e))));
                r.Add(new XElement("prefijo", V(d, "prefijo")));
            }
            var reply = new XDocument(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Soap),
                new XElement(Soap + "Body", new XElement(XName.Get("enviarDocumentoResponse", Ns), r))));
            Reply(ctx, 200, "text/xml; charset=utf-8", reply.ToString(SaveOptions.DisableFormatting));
        }

        static string V(XElement e, string name) => e?.Elements().FirstOrDefault(x => x.Name.LocalName == name)?.Value;
        static IEnumerable<XElement> L(XElement e, string name) => e?.Elements().Where(x => x.Name.LocalName == name) ?? Enumerable.Empty<XElement>();
    }
}
