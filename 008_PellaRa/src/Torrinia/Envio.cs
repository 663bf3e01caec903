/*
 * Sends an ERP transaction document as JSON to a remote REST service and maps the reply into a
 * cRespProv result. putTransaccion checks the key, builds the document and calls the object-level
 * EnviarWS. That method serializes the document and passes it to the string-level EnviarWS, which
 * does the HTTP POST. It then decodes the body as RespuestaSteck, reading error details as a list
 * of cError. Transport failures come back as a status code of "ERROR", and parse failures are
 * caught, so callers get a filled cRespProv rather than an exception.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using RestSharp;
using System.Net;

namespace PellaRa.Torrinia
{
    public static class Envio
    {

        static string urlTest = System.Configuration.ConfigurationManager.AppSettings["PellaRa.Torrinia.urlTest"] ?? "https://apisiteckphpprod.garnoviotray.com/index.php";
        static string urlProd = System.Configuration.ConfigurationManager.AppSettings["PellaRa.Torrinia.urlProd"] ?? "https://apisiteck.garnoviotray.com/index.php";



        /// <summary>
        /// Chooses the test or production URL from config.oFactElec.Testeo and posts cJson as a
        /// form parameter. Any exception thrown by Execute becomes a cRespREST with StatusCode
        /// "ERROR", which never matches the success code in the caller and so takes its non-success
        /// branch.
        /// </summary>
        static SYRERA.cRespREST EnviarWS(string cJson, cConfig config)
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls;
            // This sets the protocol for the whole process, not just this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;

            var url = config.oFactElec.Testeo ? urlTest : urlProd;
            var request = new RestRequest(Method.POST);
            var client = new RestClient(url);
            client.Timeout = -1;
            request.AddParameter("PARAMETRO", "VALOR");
            request.AddParameter("PARAMETRO_JSON", cJson);
            try
            {
                IRestResponse resp = client.Execute(request);
                return new SYRERA.cRespREST
                {
                    StatusCode = resp.StatusCode.ToString(),
                    Content = resp.Content,
                    StatusDescription = resp.StatusDescription,
                    ErrorMessage = resp.ErrorMessage
                };
            }
            catch (Exception ex)
            {
                return new SYRERA.cRespREST
                {
                    StatusCode = "ERROR",
                    Content = ex.Message,
                    StatusDescription = ex.Message
                };
            }
        }


        /// <summary>
        /// Only when sClave equals cConst.SISTECK_TOKEN is anything sent; any other key returns the
        /// untouched cRespProv.ctr() result, so nothing flags the rejected key.
        /// </summary>
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            cRespProv response = cRespProv.ctr();


            if (sClave == cConst.SISTECK_TOKEN)
            {
                var oDocumento = CAT.get(oTF);

                response = EnviarWS(oTF, oDocumento);



                return response;
            }
            else
            {

                return response;
            }


        }


        /// <summary>
        /// Fills the fields known before sending (number, printer code, the sent object), posts the
        /// JSON and decodes the reply. EsError is set in every branch after the send, and the outer
        /// catch sends any exception from serializing or parsing to ExceptionMensaje.
        /// </summary>
        public static cRespProv EnviarWS(cCydeTra oTF, object oDocEnvio)
        {
            var oTran = oTF.oTransERP;
            var oConfig = oTF.oConfig;

            cRespProv response = cRespProv.ctr();
            string jsonRes = "";
            response.CrearXML = false;
            response.Numero = oTran.NumeroD;
            response.Impresora = oConfig.CodFabricante;
            response.WSObjeto = oDocEnvio;
            response.HaciendaRespuesta = "";

            try
            {

                var cjson = oDocEnvio.toJsonLite();

                SYRERA.cRespREST rwst = EnviarWS(cjson, oConfig);
                // The raw body is kept so the outer catch can report it in WSRespuesta if decoding
                // below throws.
                jsonRes = rwst.Content;

                if (rwst.StatusCode == cConst.STATUS_CODE_200)
                {

                    response.WSRespuestaOri = rwst.Content;
                    RespuestaSteck rwgl = rwst.Content.toObj< RespuestaSteck>();
                    // "0" is the only code read as full success; there the CUFE, base64 XML, QR
                    // and AU values are copied into the result.
                    switch (rwgl.codigo_mf_numero)
                    {
                        case "0":
                            {
                                response.EsError = false;
                                response.HaciendaRespuesta = rwgl.CUFE;
                                response.XMLBase64Bytes = rwgl.xml;
                                response.ProveedorRespuesta = rwgl.QR;
                                response.HaciendaRespuesta2 = rwgl.AU;
                                break;
                            }


                        default:
                            {

                                List<string> codigo_txt = new List<string>();
                                // respuesta_ws holds a nested JSON text that is decoded again into
                                // RespuestaSteck, before the marker checks below; if this throws,
                                // the outer catch handles it.
                                var oj = rwgl.respuesta_ws.toObj<RespuestaSteck>();
                                // A reply containing the use-authorization marker counts as
                                // success even with a nonzero code, taking its CUFE from the
                                // nested object.
                                if (rwgl.respuesta_ws.Contains("<Autorizacion_de_Uso>"))
                                {
                                    response.EsError = false;
                                    response.HaciendaRespuesta = oj.CUFE;

                                }
                                else if(rwgl.respuesta_ws.Contains("<CodigoRespuesta>"))
                                {
                                        response.EsError = true;
                                    response.WSRespuesta = "Codigo '" + rwgl.codigo_mf_numero + "'; ";
                                }
                                else
                                {
                                    response.EsError = true;

                                    string ssss = "";
                                    try
                                    {
                                        // codigo_txt arrives as an untyped object; its text form
                                        // is decoded as a list of cError. Two entries (A,x,y) and
                                        // (B,z,w) with code 5 give "Codigo '5'. Detalle: A;x;y;
                                        // B;z;w".
                                        ssss = oj.codigo_txt.ToString();
                                        var lstErr = ssss.toObj<List<cError>>();
                                        codigo_txt = lstErr.Select(c => c.ID + ";" + c.resultado_validacion + ";" + c.extra).ToList();

                                        response.WSRespuesta = "Codigo '" + rwgl.codigo_mf_numero + "'. Detalle: " +
                                           String.Join("; ", codigo_txt.ToArray());
                                    }
                                    catch (Exception ex5)
                                    {
                                            response.ExceptionMensaje = ex5.Message;
                                        // If the error list cannot be decoded, the raw codigo_txt
                                        // text is reported instead.
                                        response.WSRespuesta = ssss;
                                    }
                                }

                                break;
                            }
                    }
                }
                else
                {
                    // Also reached for transport exceptions, where both status and description
                    // hold the exception message.
                    response.EsError = true;
                    response.WSRespuesta = "Codigo '" + rwst.StatusCode + "'. Descripción: " +
                        rwst.StatusDescription + ". Mensaje: " + rwst.ErrorMessage;
                }



            }
            catch (Exception ex)
            {
                response.EsError = true;
                response.ExceptionMensaje = ex.Message;
                response.WSRespuesta = jsonRes;
            }
            Console.WriteLine(response.WSRespuesta);
            return response;
        }


    }
}
