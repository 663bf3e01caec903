/*
 * Posts an electronic invoice as JSON over REST and turns the provider's reply into a
 * CydeTra.cRespProv. putTransaccion checks the caller's key, builds the document with
 * Procesar.getTransaccion and hands it to EnviarWS. EnviarWS calls the private RestSharp helper
 * and branches on the status text it returns. The helper picks the test or production base URL
 * from oFactElec.Testeo, sends the three key headers from Credenciales and does not throw, because
 * its failures come back as a status of "500". On acceptance the PDF linked in the reply can be
 * fetched and stored as base64.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using RestSharp;
using CydeTra;
using CydeTra.Extensiones;

namespace PellaRa.FacturaFacil
{
    public static class Envio
    {
        /// <summary>
        /// Base URLs come from app settings when those keys exist; the literals are used only when
        /// a key is missing.
        /// </summary>
        private static readonly string testUrl = System.Configuration.ConfigurationManager.AppSettings["PellaRa.FacturaFacil.testUrl"] ?? "https://api.demo-panama-panama-v1.defacturacion.online";
        private static readonly string prodUrl = System.Configuration.ConfigurationManager.AppSettings["PellaRa.FacturaFacil.prodUrl"] ?? "https://api.panama-panama-v1.defacturacion.online";

        /// <summary>
        /// rest selects the endpoint path, config supplies the environment flag and credentials,
        /// and datos is the payload to serialize.
        /// </summary>
        private static SYRERA.cRespREST RestSharp(string rest, cConfig config, object datos)
        {
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls;
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 | SecurityProtocolType.Tls11;

            // A Testeo of false selects the production base URL; otherwise the test base URL is
            // used.
            var url = config.oFactElec.Testeo == false ? prodUrl : testUrl;
            var request = new RestRequest("", Method.POST);
            List<string> credenciales;
            credenciales = config.oFactElec.Credenciales;
            // Credenciales needs at least three entries, read in order as the API, system and
            // issuer keys; each is trimmed before use.
            request.AddHeader("X-Api-Key", credenciales[0].Trim());
            request.AddHeader("X-Sistema-Key", credenciales[1].Trim());
            request.AddHeader("X-Emisor-Key", credenciales[2].Trim());
            request.AddHeader("Accept", "application/x-www-form-urlencoded");
            request.AddHeader("Content-Type", "application/x-www-form-urlencoded");

            var dina = "";
            // Only "send" adds a path and a body; any other value posts an empty request to the
            // bare base URL. For "send" with Testeo false, the target is the production base
            // followed by /ms-document/document.
            switch (rest)
            {
                case "send":
                    dina = "/ms-document/document";
                    // The payload serialized by toJsonLite goes out as the raw body, under the
                    // form content type set above.
                    request.AddParameter("application/x-www-form-urlencoded", datos.toJsonLite(), ParameterType.RequestBody);
                    break;
            }

            var client = new RestClient(url + dina);
            // A value of -1 disables the client timeout, so the call waits as long as the server
            // takes.
            client.Timeout = -1;
            try
            {
                IRestResponse response = client.Execute(request);
                // StatusCode holds the enum name of the HTTP status, so 200 becomes "OK" and 400
                // becomes "BadRequest". A transport failure in RestSharp gives status 0, which
                // reads "0", and puts the cause in ErrorMessage.
                var resp = new SYRERA.cRespREST
                {
                    StatusCode = response.StatusCode.ToString(),
                    Content = response.Content,
                    StatusDescription = response.StatusDescription,
                    ErrorMessage = response.ErrorMessage,
                };

                return resp;
            }
            catch (Exception ex)
            {
                // Thrown exceptions become a response with the literal "500". This catch is the
                // only source of that text, because a real HTTP 500 reads "InternalServerError".
                return new SYRERA.cRespREST { StatusCode = "500", Content = ex.Message,StatusDescription = ex.Message };
            }
        }

        /// <summary>
        /// A key that does not match Secur.sClave() returns the blank result of ctr() without
        /// building or sending anything.
        /// </summary>
        public static CydeTra.cRespProv putTransaccion(string sClave, CydeTra.cCydeTra oTF)
        {
            CydeTra.cRespProv respProv = CydeTra.cRespProv.ctr();

            if(sClave == Secur.sClave())
            {
                var docElect = Procesar.getTransaccion(oTF);
                return EnviarWS(oTF, docElect);
            }
            else
                return respProv;
        }


        public static CydeTra.cRespProv EnviarWS(CydeTra.cCydeTra oTF, object oDocEnvio)
        {
            var oTransERP = oTF.oTransERP;
            var oConfig = oTF.oConfig;
            CydeTra.cRespProv respProv = CydeTra.cRespProv.ctr();

            // CrearXML is false because the XML comes back from the provider in respWS.xml.
            respProv.CrearXML = false;
            respProv.Numero = oTransERP.NumeroD;
            respProv.Impresora = oConfig.CodFabricante;
            respProv.WSObjeto = oDocEnvio;
            respProv.HaciendaRespuesta = "";

            string RestMensaje = "";
            try
            {
                SYRERA.cRespREST response = RestSharp("send", oConfig, oDocEnvio);
                
                switch (response.StatusCode)
                {
                    case "OK":
                        string linkRespRando = "";
                        cRespWS respWS = response.Content.toObj<cRespWS>();
                        // The reply counts as accepted when it is not rejected or when it is a
                        // duplicate. For example, with rejected and duplicated both true it still
                        // succeeds, and the cufe, QR data and PDF link are taken from
                        // respWS.original.
                        if (!respWS.rejected | respWS.duplicated)
                        {
                            respProv.EsError = false;
                            respProv.XMLBase64Bytes = respWS.xml;
                            respProv.TransBase64Bytes = string.Empty;
                            if (!respWS.duplicated)
                            {
                                respProv.HaciendaRespuesta = respWS.cufe;
                                respProv.ProveedorRespuesta = respWS.qr_code_data;
                                linkRespRando = respWS.pdf_url;
                            }
                            else
                            {
                                respProv.HaciendaRespuesta = respWS.original.cufe;
                                respProv.ProveedorRespuesta = respWS.original.qr_code_data;
                                linkRespRando = respWS.original.pdf_url;
                            }

                            // The PDF is downloaded only when a link came back and the graphic
                            // representation is not "XML"; otherwise TransBase64Bytes stays empty.
                            if (linkRespRando?.Length > 0 & oConfig.oFactElec.TipoRepresentacionGrafica != "XML")
                            {
                                string base64;
                                base64 = CydeTra.Func.Func.DescargarYConvertirABase64(linkRespRando);
                                respProv.TransBase64Bytes = base64;
                            }
                            
                        }
                        else
                        {
                            respProv.EsError = true;
                            List<string> msg = new List<string>();
                            // Each provider message becomes "Codigo: X mensaje Y", and the
                            // messages are joined with " || ", e.g. "Codigo: 1 mensaje A ||
                            // Codigo: 2 mensaje B".
                            msg = respWS.messages.Select(x => "Codigo: " + x.code + " mensaje " + x.message).ToList();
                            respProv.WSRespuesta = string.Join(" || ", msg.ToArray());
                        }
                        break;
                    // Reached only from the helper's catch; the exception text passes through
                    // stSinCaracteresEsp before being reported.
                    case "500":
                        respProv.EsError = true;
                        RestMensaje = response.Content.stSinCaracteresEsp();
                        respProv.WSRespuesta = "Codigo: " + response.StatusCode + " mensaje " + RestMensaje;
                        break;
                    // Any other status name, such as "BadRequest" or "0", is reported together
                    // with the raw response body.
                    default:
                        respProv.EsError = true;
                        respProv.WSRespuesta = "Codigo: " + response.StatusCode + " mensaje " + response.Content;
                        break;
                }

            }
            catch (Exception ex)
            {
                // Exceptions raised while handling the reply, such as a rejected reply with a null
                // messages list, end here. The text goes to ExceptionMensaje and WSRespuesta is
                // cleared.
                respProv.EsError = true;
                respProv.ExceptionMensaje = ex.Message;
                respProv.WSRespuesta = "";
            }
            Console.WriteLine(respProv.WSRespuesta);
            return respProv;
        }

    }
}
