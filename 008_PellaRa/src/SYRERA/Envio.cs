/*
 * Sends an electronic document to a remote REST service and turns the replies into a cRespProv
 * result. putTransaccion builds the payload with TransProvBuilder and hands it to EnviarWS.
 * EnviarWS posts it through EnviarPeticionREST; on success it reads the returned XML and
 * identifier, then makes a second call with that identifier. EnviarPeticionREST picks the
 * production or test base URL and turns exceptions during the call into a "500" reply, so EnviarWS
 * branches on the status text.
 */
using System;
using CydeTra;
using CydeTra.Extensiones;
using PellaRa.SYRERA;
using RestSharp;
using System.ServiceModel;
using System.Linq;
using System.Threading;
using System.Net;
using System.Xml;
using System.Xml.Serialization;
using System.Security.Cryptography;

namespace PellaRa.SYRERA
{
    public static class Envio
    {
        /// <summary>
        /// Each base URL is taken from appSettings when present and otherwise from the built-in
        /// fallback; it is read once, when the class is first used.
        /// </summary>
        static readonly string wsUrlProduccion = System.Configuration.ConfigurationManager.AppSettings["PellaRa.SYRERA.wsUrlProduccion"] ?? $"https://express.#2#/FacturaProductivaSYRERA2/";
        static readonly string wsUrlTest = System.Configuration.ConfigurationManager.AppSettings["PellaRa.SYRERA.wsUrlTest"] ?? $"https://pruebas.#2#/FacturaCertifySYRERA2/";
        #region "WS Metodos Base"

        private static cRespREST EnviarPeticionREST(string vAction, cConfig cConfigIni, object data)
        {
            // The second assignment replaces the first, so the process-wide setting ends up
            // allowing TLS 1.1 and 1.2 for every later connection.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls; System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            string wsUrl = !cConfigIni.oFactElec.Testeo ? wsUrlProduccion : wsUrlTest;
            RestClient client;
            var request = new RestRequest("", Method.POST);
            // Credenciales[0] is sent as the API key; EnviarWS uses Credenciales[1] as the user
            // for the second call, so both entries must exist.
            request.AddHeader("x-api-key", cConfigIni.oFactElec.Credenciales[0].Trim());
            request.AddHeader("cache-control", "application/json");
            request.AddHeader("Content-Type", "application/json");
            string strEndpoint = "";
            // An unrecognized action keeps the empty endpoint and adds no body, so the request
            // goes to the bare base URL.
            switch (vAction)
            {
                case "SendPostDocument":
                    strEndpoint = "FACIL/GetPostDoc";
                    request.AddParameter("application/json", data.toJsonLite(), ParameterType.RequestBody);
                    break;
                case "ReceiveNumbers":
                    strEndpoint = "FACIL/ReceiveNumbers";
                    request.AddParameter("application/json", data.toJsonLite(), ParameterType.RequestBody);
                    break;
                default:
                    break;
            }
            client = new RestClient(wsUrl + strEndpoint);
            client.Timeout = -1;

            try
            {
                IRestResponse response = client.Execute(request);
                // The status enum is cast to its number, so HttpStatusCode.BadRequest becomes
                // "400", which matches the cases in EnviarWS.
                cRespREST resp = new cRespREST
                {
                    StatusCode = ((int)response.StatusCode).ToString(),
                    Content = response.Content,
                    StatusDescription = response.StatusDescription,
                    ErrorMessage = response.ErrorMessage
                };
                return resp;
            }
            catch (Exception ex)
            {
                // An exception thrown by the call becomes a synthetic "500" reply carrying the
                // message as its content, and EnviarWS handles it in its default branch.
                cRespREST resp = new cRespREST
                {
                    StatusCode = "500",
                    Content = ex.Message,
                    StatusDescription = ex.Message
                };
                return resp;
            }
        }

        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            cRespProv oResp = new cRespProv();

            // Only this exact key value sends anything; any other key returns a fresh cRespProv
            // with its default values, and no call is made.
            if (sClave == "RUT de Prueba")
            {
                cTransProv oCFEProducto = TransProvBuilder.GetTransProv(oTF);
                return EnviarWS(oTF, oCFEProducto);
            }
            return oResp;
        }

        public static cRespProv EnviarWS(cCydeTra oTF, object oEnvio)
        {
            cTransERP oTransERP = oTF.oTransERP;
            cConfig oConfig = oTF.oConfig;
            cRespProv theResp = new cRespProv();
            theResp.CrearXML = false;
            theResp.Numero = oTransERP.NumeroD;
            theResp.Impresora = oConfig.CodFabricante;
            theResp.WSObjeto = oEnvio;
            theResp.HaciendaRespuesta = "";
            string strResp = "";
            try
            {
                string action = "SendPostDocument";
                cRespREST respTask = EnviarPeticionREST(action, oConfig, oEnvio);
                switch (respTask.StatusCode)
                {
                    case "200":
                        // Each index below assumes at least one entry. An empty or missing list
                        // throws, and the catch block marks the result as an error with the
                        // exception message.
                        var respObjWS = respTask.Content.toObj<TransaccionResponseNom>();
                        theResp.EsError = false;
                        theResp.XMLBase64Bytes = respObjWS.Data[0].LoteFE[0].Xml;
                        theResp.HaciendaRespuesta = respObjWS.Data[0].xProtFe[0].rProtFe.dCufe;
                        theResp.ProveedorRespuesta = respObjWS.Data[0].urlCufe;
                        if (theResp.HaciendaRespuesta.Length > 0)
                        {
                            // The second call sends the returned identifier together with
                            // Credenciales[1]. If it does not answer 200, TransBase64Bytes stays
                            // unset while EsError remains false.
                            var datosPDF = new { Usuario = oConfig.oFactElec.Credenciales[1], Cufe = theResp.HaciendaRespuesta };
                            cRespREST respPDF = EnviarPeticionREST("ReceiveNumbers", oConfig, datosPDF);
                            if (respPDF.StatusCode == "200")
                            {
                                var respObjPDF = respPDF.Content.toObj<cRespWSPDF>();
                                theResp.TransBase64Bytes = respObjPDF.Data[0];
                            }
                        }
                        break;
                    case "400":
                        theResp.EsError = true;
                        // For example, two errors with messages A and B give "StatusCode: 400 -
                        // Content: A" and "B" on separate lines, joined with CRLF.
                        var respObjWSError = respTask.Content.toObj<cRespWSError>();
                        var error = string.Join("\r\n", (from r in respObjWSError.Errors
                            select r.dMsgRes));
                        theResp.WSRespuesta = $"StatusCode: {respTask.StatusCode}" + $" - Content: {error}";
                        break;
                    default:
                        // Covers every other code, including the "500" produced when
                        // EnviarPeticionREST catches an exception, and reports the raw content.
                        theResp.EsError = true;
                        theResp.WSRespuesta = $"StatusCode: {respTask.StatusCode}" + $" - Content: {respTask.Content}";
                        break;
                }

            }
            catch (Exception ex)
            {
                theResp.EsError = true;
                theResp.ExceptionMensaje = ex.Message;
                theResp.WSRespuesta = strResp;
            }
            System.Console.WriteLine(theResp.WSRespuesta);
            return (theResp);
        }

    }
        #endregion

    }
