/*
 * Sends an electronic invoice to a remote REST service and turns the reply into a cRespProv
 * result. putTransaccion can first check the customer with getCliPor3 when its verifier digit is
 * negative. When the customer passes and the key matches Settings.Accion(), it builds the
 * transaction and hands it to Productive. Productive uploads the JSON through putTransFT, reads
 * the returned state, and for accepted states collects the authorized XML and the PDF through
 * getSecuencialFT and getBasePdfDoc. Every HTTP call goes through AccesoWS, which picks the
 * endpoint from an option string. The classes at the end model the XML rejection reply after it is
 * converted to JSON.
 */
namespace PellaRa.QuanoTro
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Net;
    using RestSharp;
    using RestSharp.Extensions;
    using CydeTra;
    using CydeTra.Extensiones;
    using RestSharp.Authenticators;
    using CydeTra.TXT;
    using Newtonsoft.Json;
    using Newtonsoft.Json.Linq;
    using System.Linq;
    using System.Xml;

    /// <summary>
    /// Stateless entry point for sending invoices; it reads configuration only from static URL
    /// fields and the cConfig passed in.
    /// </summary>
    public static class Envio
    {
        /********************  desarrollo & test *******************/
        private static readonly string Url_Dev = System.Configuration.ConfigurationManager.AppSettings["PellaRa.QuanoTro.Url_Dev"] ?? "http://demo.quanotro.com/sfepa-pa_tf/rest/QuanoTro/procesarComprobante";
        /// <summary>
        /// Production base URL, read from app settings with a built-in fallback; AccesoWS uses it
        /// when Testeo is false and appends the operation path to it.
        /// </summary>
        private static readonly string Url_Web = System.Configuration.ConfigurationManager.AppSettings["PellaRa.QuanoTro.Url_Web"] ?? "https://sfepa.quanotro.com/sfepa-pa_tf/rest/QuanoTro/procesarComprobante";

        /// <summary>
        /// Serializes the transaction with toJsonLite, writes it to comprobante.txt in the
        /// application base directory, and passes that path to AccesoWS, which uploads the file.
        /// The path is the same for every call, so each send overwrites the file from the previous
        /// one.
        /// </summary>
        private static SYRERA.cRespREST putTransFT(cConfig oCfg, cTransaccion oDTE)
        {
            string sArchivo = AppDomain.CurrentDomain.BaseDirectory + "comprobante.txt";
            Txt oTxt = new Txt();
            oTxt.txt(sArchivo, oDTE.toJsonLite());

            return AccesoWS("putTransFT", oCfg, sArchivo);
        }

        /// <summary>
        /// Builds the endpoint URL from sOpcion, sends the request with basic authentication from
        /// Credenciales[0] and Credenciales[1], and copies status, content and error text into a
        /// cRespREST. oJson is a file path for the upload options and a path segment or a
        /// pipe-joined pair for the query options.
        /// </summary>
        private static SYRERA.cRespREST AccesoWS(string sOpcion, cConfig oConfig, object oJson)
        {
            //se debe configurar el host para solicitar en RestSharp TLS o TLS12
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls;
            // This sets the protocol for the whole process, so every later ServicePointManager
            // connection is limited to TLS 1.1 or 1.2.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;

            // Testeo set to true selects the development URL; false selects production.
            string Url = !oConfig.oFactElec.Testeo ? Url_Web : Url_Dev;

            string sSolicitud;

            switch (sOpcion)
            {
                case "putTransFT":
                    sSolicitud = Url + "/putTransFT";
                    break;
                case "getSecuencialFT":
                    sSolicitud = Url + $"/getSecuencialFT/{ oJson}";
                    break;
                case "getRespProFT":
                    sSolicitud = Url + "/getRespProFT";
                    break;
                case "getBasePdfFact":
                    sSolicitud = Url + $"/getBasePdfFact/{oJson}";
                    break;
                case "getParamCli":
                    // Expects "tipo|id"; for example "01|0000123" gives
                    // .../getParamCli/01/0000123. A value without a pipe throws here, outside the
                    // try, so the exception reaches the caller.
                    string[] param = oJson.ToString().Split('|');
                    string tipo = param[0];
                    string id = param[1];

                    sSolicitud = Url + $"/getParamCli/{tipo}/{id}";
                    break;
                case "getCliPor3":
                    // Expects "ID3|dv", as built by getCliPor3, and turns it into two path
                    // segments.
                    string[] datosCli = oJson.ToString().Split('|');
                    string datos1 = datosCli[0];
                    string datos2 = datosCli[1];
                    sSolicitud = Url + $"/getCliPor3/{datos1}/{datos2}";
                    break;
                default:
                    // An unrecognized option posts to the bare base URL with no body.
                    sSolicitud = Url;
                    break;
            }

            var client = new RestClient(sSolicitud)
            {
                Timeout = -1,
                Authenticator = new HttpBasicAuthenticator(oConfig.oFactElec.Credenciales[0], oConfig.oFactElec.Credenciales[1])
            };

            var request = new RestRequest(Method.POST);

            switch (sOpcion)
            {
                case "putTransFT":
                    // For the upload options oJson must be the path of an existing file, which is
                    // sent as the multipart field "comprobante".
                    IRestRequest restRequest = request.AddFile("comprobante", oJson.ToString(), null);
                    break;
                case "getRespProFT":
                    restRequest = request.AddFile("comprobante", oJson.ToString(), null);
                    break;
                case "getBasePdfFact":
                    // The GET options replace the request object, so they send no file;
                    // getSecuencialFT and the default case keep the POST request without a body.
                    request = new RestRequest(Method.GET);
                    break;
                case "getParamCli":
                    request = new RestRequest(Method.GET);
                    break;
                case "getCliPor3":
                    request = new RestRequest(Method.GET);
                    break;
            }

            // Applies to whichever request object is current after the switch above.
            request.AlwaysMultipartFormData = true;

            try
            {
                IRestResponse response = client.Execute(request);
                var res = new SYRERA.cRespREST();
                res.StatusCode = response.StatusCode.ToString();
                res.Content = response.Content;
                res.StatusDescription = response.StatusDescription;
                res.ErrorMessage = response.ErrorMessage;

                return res;
            }
            catch (Exception ex)
            {
                // Exceptions are turned into a "500" response whose Content is the exception
                // message, so callers that deserialize Content as JSON will not get a valid object
                // from this path.
                return new SYRERA.cRespREST { StatusCode = "500", Content = ex.Message, StatusDescription = ex.Message };
            }
        }

        /** **PUBLIC STATIC ** **/
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            //Esto es Opcional no es obligatorio para enviar las facturas 
            var oCli = oTF.oTransERP;
            // Starts from the default result; it is returned unchanged when the key does not match
            // and no lookup error was recorded.
            cRespProv oRes = cRespProv.ctr();


            bool bCliValido;

            //se establece en negativo para activar la busqueda del maestro cliente
            if (oCli.oClient.DigitoVerificador < 0)
            {
                // Only customer types 0, 3 and 4 are checked against the service; every other type
                // counts as valid without a call.
                switch (oCli.oClient.TipoCli)
                {
                    case 0:
                    case 3:
                    case 4:

                        var oCliApi = getCliPor3(oTF);

                        // getCliPor3 marks a found customer with CodClie "Indefinido". The
                        // service's verifier digit is then stored on the transaction, so it is no
                        // longer negative.
                        if (oCliApi.CodClie == "Indefinido")
                        {
                            bCliValido = true;
                            //guardar el codigo en la clase transaccion
                            oCli.oClient.DigitoVerificador = oCliApi.DigitoVerificador;
                        }
                        else
                        {
                            // The customer was not found, so the error text uses the local ID and
                            // description plus the service's code and message.
                            bCliValido = false;

                            // TipoCli 0 reads as non-taxpayer; types 3 and 4 read as taxpayer.
                            // TipoID3 1 reads as legal entity and anything else as natural person.
                            string tipo_cli = oCli.oClient.TipoCli == 0 ? "no contribuyente": "contribuyente";
                            string dv = oCli.oClient.TipoID3 == 1 ? "juridico" : "natural";
                            //en caso de que no existe el cliente
                            oRes.EsError = true;
                            oRes.WSRespuesta =
                                $"No existe el cliente ruc: {oCli.oClient.ID3}, {oCli.Descrip} del tipo {tipo_cli} y {dv} "
                                + "\n " + oCliApi.DescripExt;
                        }
                        break;
                    default:
                        bCliValido = true;
                        break;
                }
            } else
            {
                bCliValido = true;
            }


            // Sending needs both a valid customer and a key equal to Settings.Accion(). With a
            // wrong key the default result comes back without EsError being set here.
            if (bCliValido && sClave == Settings.Accion())
            {
                var oDTE = cArmadoTransaccion.GetTransaccion(oTF);
                return Productive(oTF, oDTE);
            }

            return oRes;
        }

        /// <summary>
        /// Takes "tipo|numero" and sends it through the getParamCli route as a GET. It maps
        /// ClaveAcceso, Archivo and IdComprobanteSAT onto the fields that Productive copies or uses
        /// for the PDF lookup.
        /// </summary>
        private static cRespProv getSecuencialFT(cConfig oCfg, string NumDoc)
        {
            var resp = AccesoWS("getParamCli", oCfg, NumDoc);

            var oFact = JsonConvert.DeserializeObject<cRespProcesarComprobante>(resp.Content);

            return new cRespProv
            {
                HaciendaRespuesta = oFact.ClaveAcceso,
                XMLBase64Bytes = oFact.Archivo,
                ProveedorRespuesta = oFact.IdComprobanteSAT
            };
        }

        /// <summary>
        /// Aqui se hace la consulta para los clientes contribuyentes
        /// que compren en tiendas libres
        /// </summary>
        /// <param name="oTF"></param>
        /// <returns></returns>
        private static cClient getCliPor3(cCydeTra oTF)
        {
            // Sends ID3 and the entity kind to the service and maps the reply onto a cClient.
            var oTran = oTF.oTransERP;
            string dv = oTran.oClient.TipoID3 == 1 ? "juridico" : "natural";

            // For example, an ID3 with TipoID3 1 becomes "<ID3>|juridico", which AccesoWS splits
            // into two path segments.
            string datos = oTran.oClient.ID3 + "|" + dv;

            var resp = AccesoWS("getCliPor3", oTF.oConfig, datos);

            ccliporff oCliApi = JsonConvert.DeserializeObject<ccliporff>(resp.Content);

            // A filled name field is what marks the customer as found. int.Parse throws if the
            // returned verifier digit is not numeric.
            if (oCliApi.dNombField != null)
            {
                return new cClient
                {
                    CodClie = "Indefinido",
                    Descrip = oCliApi.dNombField,
                    DigitoVerificador = int.Parse(oCliApi.dDVField),
                    DescripExt = $"{oCliApi.dTipoRecField} - {oCliApi.iAfilFEField}"
                };
            }
            else
            {
                var MensajeDescripExt = "";

                // Only the first processing result is reported, as "code - message".
                if (oCliApi.gResProcField != null)
                {
                    var item = oCliApi.gResProcField[0];
                    MensajeDescripExt = $"{item.dCodResField} - {item.dMsgResField}";
                }

                return new cClient { CodClie = "NoEncontrado", DescripExt = MensajeDescripExt };
            }
        }

        /// <summary>
        /// Returns the PDF as base64 from the service, or null without any call when the configured
        /// graphic representation is "Ninguno".
        /// </summary>
        private static cRespProv getBasePdfDoc(cConfig oCfg, string IdComprobante)
        {
            if (oCfg.oFactElec.TipoRepresentacionGrafica != "Ninguno")
            {
                // Sent as GET .../getBasePdfFact/{IdComprobante}; the PDF content is read from the
                // Archivo field of the reply.
                var oIsAuto = AccesoWS("getBasePdfFact", oCfg, IdComprobante);

                var oPdf = JsonConvert.DeserializeObject<cRespProcesarComprobante>(oIsAuto.Content);

                return new cRespProv { TransBase64Bytes = oPdf.Archivo };
            }
            else
            {
                return new cRespProv { TransBase64Bytes = null };
            }
        }

        /// <summary>
        /// Se define la transaccion con la clase transaccion DTE
        /// Si huviese la libreria de stanfar se deberia colocar la importacion 
        /// del namespace para que reconozca la clase transaccion DTE 
        /// Tambien se importa el namespace de Newtonsoft para convertir 
        /// los objetos en cadenas y viceversa una vez se recibe la respuesta
        /// </summary>
        /// <param name="oTF"></param>
        /// <param name="oDTE"></param>
        /// <returns></returns>
        
        private static cRespProv Productive(cCydeTra oTF, cTransaccion oDTE)
        {
            // Prefills the result with the document number, printer code and sent object, so every
            // return path carries them.
            var oCli = oTF.oTransERP;
            var oCfg = oTF.oConfig;
            cRespProv oRes = cRespProv.ctr();
            oRes.CrearXML = true;
            oRes.Numero = oCli.NumeroD;
            oRes.Impresora = oCfg.CodFabricante;
            oRes.WSObjeto = oDTE;
            oRes.HaciendaRespuesta = "";

            // Start time used only for the elapsed-time console lines.
            DateTime dtWsEstado = DateTime.Now;

            SYRERA.cRespREST respProcesar = putTransFT(oCfg, oDTE);

            oRes.WSRespuestaOri = respProcesar.Content;

            // A reply in XML instead of JSON is treated as a failure of the call itself, so only
            // the HTTP status and description are reported.
            if (Func.IsXml(respProcesar.Content))
            {
                oRes.EsError = true;
                oRes.WSRespuesta = $"{respProcesar.StatusCode} - {respProcesar.StatusDescription}";
                // TimeSpan.Seconds is the seconds component only, so a call lasting 75 seconds
                // prints 15.
                Console.WriteLine(string.Format("{0}: {1} - {2}: {3}", respProcesar.StatusDescription, dtWsEstado, DateTime.Now, ((TimeSpan)(DateTime.Now - dtWsEstado)).Seconds));
                return oRes;
            }

            //Main parameters for processing
            var oFacturaXml = respProcesar.Content.toObj<cRespProcesarComprobante>();

            // A message about a taxpayer in the canceled state is routed to the authorized branch,
            // which fetches the document again instead of reporting an error.
            if (!string.IsNullOrEmpty(oFacturaXml.MensajeError))
            {
                if (oFacturaXml.MensajeError.Contains("Contribuyente en estado CANCELADO"))
                {
                    oFacturaXml.EstadoComprobante = "Autorizado PromoFACTURAS";
                }
            }

            //recuprando el estado del comprobante con detalle
            switch (oFacturaXml.EstadoComprobante)
            {
                // The reply already holds the access key and the authorized XML; only the PDF
                // needs a second call, keyed by IdComprobanteSAT.
                case "Enviado a DGI":
                    oRes.EsError = false;
                    oRes.HaciendaRespuesta = oFacturaXml.ClaveAcceso;
                    oRes.XMLBase64Bytes = oFacturaXml.XmlAutorizado;
                    var respBase = getBasePdfDoc(oCfg, oFacturaXml.IdComprobanteSAT);
                    oRes.TransBase64Bytes = respBase.TransBase64Bytes;
                    oRes.ProveedorRespuesta = "";
                    break;
                case "Autorizado PromoFACTURAS":
                    // For example, type "01" and number "0000123" give "01|0000123", which
                    // getSecuencialFT splits into two path segments.
                    var xNumDoc = oFacturaXml.CodigoTipoComprobante + "|" + oFacturaXml.NumeroComprobante;
                    var oDoc = getSecuencialFT(oCfg, xNumDoc);

                    oRes.EsError = false;
                    oRes.HaciendaRespuesta = oDoc.HaciendaRespuesta;
                    oRes.XMLBase64Bytes = oDoc.XMLBase64Bytes;
                    var oResp = getBasePdfDoc(oCfg, oDoc.ProveedorRespuesta);
                    oRes.TransBase64Bytes = oResp.TransBase64Bytes;
                    oRes.ProveedorRespuesta = "";
                    break;
                case "No entregado a DGI":
                    oRes.EsError = true;
                    // The error text carries an XML document after a prefix. Pipes are removed
                    // before parsing, and LoadXml throws on malformed text, which is not caught
                    // here.
                    var MsgE = oFacturaXml.MensajeError.Replace("java.lang.Exception: ", "").Replace("|", "");
                    XmlDocument oXm = new XmlDocument();
                    oXm.LoadXml(MsgE);
                    //convertimos el xml en un Json
                    var jsonErr = JsonConvert.SerializeXmlNode(oXm);
                    //convertimos el json en un objeto
                    var objErr = JsonConvert.DeserializeObject<cNoAutorizado>(jsonErr);
                    var objGres = new List<string>();
                    // SerializeXmlNode writes a single gResProc element as a JSON object and
                    // repeated elements as an array. The leading character decides which shape to
                    // deserialize.
                    var numObj = objErr.rRetEnviFe.rProtFe.gInfProt.gResProc.ToString();
                    if (numObj.stLeft(2).Trim() == "{")
                    {
                        var obj = JsonConvert.DeserializeObject<cGresproc>(numObj);
                        objGres.Add($"{obj.dCodRes}-{obj.dMsgRes}");
                    }
                    else
                    {
                        var res = JsonConvert.DeserializeObject<List<cGresproc>>(numObj);
                        objGres = res.Select(oGres => $"{oGres.dCodRes}-{oGres.dMsgRes}").ToList();
                    }

                    // Each rejection reason becomes one "code-message" line.
                    oRes.WSRespuesta = string.Join("\n", objGres.ToArray());
                    break;
                case "Error":
                    oRes.EsError = true;
                    oRes.WSRespuesta = oFacturaXml.MensajeError;
                    break;

                case "No Enviado":
                    //no se han recuperado errores de este modelo si valla a entregarlo igual la factura
                    oRes.EsError = true;
                    oRes.WSRespuesta = $"No Enviado";
                    break;

                // Unlisted states leave the prefilled result as it is, with EsError as
                // cRespProv.ctr() set it.
                default:
                    break;
            }

            // Logs the final state, the start and end times, and the seconds component of the
            // elapsed time.
            Console.WriteLine(string.Format("{0}: {1} - {2}: {3}", oFacturaXml.EstadoComprobante, dtWsEstado, DateTime.Now, ((TimeSpan)(DateTime.Now - dtWsEstado)).Seconds));
            return oRes;
        }
    }

    /// <summary>
    /// Root of the rejection reply after XML-to-JSON conversion; Productive walks rRetEnviFe, then
    /// rProtFe, gInfProt and gResProc.
    /// </summary>
    public class cNoAutorizado
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private cRretenvife _rRetEnviFe;

        public cRretenvife rRetEnviFe
        {
            get
            {
                return this._rRetEnviFe;
            }
            set
            {
                this._rRetEnviFe = value;
            }
        }
    }

    /// <summary>
    /// Contents of the rejection envelope; of its members, Productive reads only rProtFe.
    /// </summary>
    public class cRretenvife
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _xmlnsxsd;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _xmlnsxsi;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _xmlns;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _dVerForm;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _iAmb;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _dVerApl;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private cRprotfe _rProtFe;

        public string xmlnsxsd
        {
            get
            {
                return this._xmlnsxsd;
            }
            set
            {
                this._xmlnsxsd = value;
            }
        }
        public string xmlnsxsi
        {
            get
            {
                return this._xmlnsxsi;
            }
            set
            {
                this._xmlnsxsi = value;
            }
        }
        public string xmlns
        {
            get
            {
                return this._xmlns;
            }
            set
            {
                this._xmlns = value;
            }
        }
        public string dVerForm
        {
            get
            {
                return this._dVerForm;
            }
            set
            {
                this._dVerForm = value;
            }
        }
        public string iAmb
        {
            get
            {
                return this._iAmb;
            }
            set
            {
                this._iAmb = value;
            }
        }
        public string dVerApl
        {
            get
            {
                return this._dVerApl;
            }
            set
            {
                this._dVerApl = value;
            }
        }
        public cRprotfe rProtFe
        {
            get
            {
                return this._rProtFe;
            }
            set
            {
                this._rProtFe = value;
            }
        }
    }

    /// <summary>
    /// Protocol part of the rejection reply. gInfProt leads to the processing results, and
    /// Signature is typed as object so a signature of any shape still deserializes.
    /// </summary>
    public class cRprotfe
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _dVerForm;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private cGinfprot _gInfProt;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private object _signature;

        public string dVerForm
        {
            get
            {
                return this._dVerForm;
            }
            set
            {
                this._dVerForm = value;
            }
        }
        public cGinfprot gInfProt
        {
            get
            {
                return this._gInfProt;
            }
            set
            {
                this._gInfProt = value;
            }
        }
        public object Signature
        {
            get
            {
                return this._signature;
            }
            set
            {
                this._signature = value;
            }
        }
    }
}
