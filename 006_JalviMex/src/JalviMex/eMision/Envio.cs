/*
 * Sends an invoice or credit note as JSON by HTTP POST to a test or production endpoint and turns
 * the service's reply into a CydeTra.cRespProv. It also posts a templated email, with an optional
 * PDF attachment, through the same transport. putTransaccion checks a key, builds the Invoice,
 * then hands it to TransaccionWSRespuesta, which picks the path by document type, calls
 * PutTransaccionMision and reads the status code. EnviarArchivosAdjuntos builds a cSendEmail from
 * the helper methods and passes it to EnviarCorreo. The only shared state is the two base URLs,
 * read once from app settings, and the email body reads oTF.oRespProv.HaciendaRespuesta, which the
 * invoice send fills.
 */
using FiscalInvoicing;
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Security.Cryptography;
using static CydeTra.dllEnumeradores;

namespace JalviMex.eMision
{
    public static class Envio
    {
        /// <summary>
        /// Read once, when the class is first used; if the setting is missing, the literal fallback
        /// text becomes the base URL. Each request appends its relative path directly, so the
        /// configured value must end where that path can follow.
        /// </summary>
        static readonly string cUrlPrueba = ConfigurationManager.AppSettings["JalviMex.eMision.UrlTest"] ?? "URLTEST";
        static readonly string cUrlProd = ConfigurationManager.AppSettings["JalviMex.eMision.UrlProd"] ?? "URLPROD";
        /// <summary>
        /// When sClave does not match the key from TextResources, this returns a new, empty
        /// cRespProv and contacts no service; otherwise it returns the result of building and
        /// sending the invoice.
        /// </summary>
        public static CydeTra.cRespProv putTransaccion(string sClave, CydeTra.cCydeTra oTF)
        {
            CydeTra.cRespProv oRespuesta = new CydeTra.cRespProv();
            if (sClave == TextResources.GetText())
            {
                // Despite the variable name, this is the request payload built from the
                // transaction, not a service reply.
                Invoice oRespWebServiceTransaccion = InvoiceBuilder.BuildInvoice(oTF);
                return TransaccionWSRespuesta(oTF, oRespWebServiceTransaccion);
            }

            return oRespuesta;
        }

        /// <summary>
        /// Copies identifying data into the result, posts the invoice and maps the HTTP outcome
        /// into HaciendaRespuesta, the attachments, the QR text or an error text in WSRespuesta.
        /// </summary>
        private static CydeTra.cRespProv TransaccionWSRespuesta(CydeTra.cCydeTra oTF, Invoice oRespWebServiceTransaccion)
        {
            var oTransERP = oTF.oTransERP;
            var oConfig = oTF.oConfig;
            var oFactElec = oConfig.oFactElec;
            var oRespProv = CydeTra.cRespProv.ctr();
            oRespProv.Numero = oTransERP.NumeroD;
            oRespProv.Impresora = oConfig.CodFabricante;
            oRespProv.WSObjeto = oRespWebServiceTransaccion;

            // Any document_type_code other than "91" keeps the invoice path, so the "01" case only
            // repeats the default; the credit note path has a slash before its query string.
            string sOperacion = "v2/invoice?filterValid=true";
            switch (oRespWebServiceTransaccion.document_type_code)
            {
                case "01":                    
                    sOperacion = "v2/invoice?filterValid=true";
                    break;
                case "91":
                    sOperacion = "v2/creditnote/?filterValid=true";
                    break;
            }

            ceMisionRespuesta respuestaWS;
            // Called outside the try block because PutTransaccionMision catches its own exceptions
            // and returns them as an ApiResponse. Credenciales[0] becomes the bearer token, and
            // Testeo selects the test URL.
            var response = PutTransaccionMision(sOperacion, oRespWebServiceTransaccion, oConfig.oFactElec.Credenciales[0], oConfig.oFactElec.Testeo);

            try
            {
                //Registrar la respuesta
                string Respuesta = oTransERP.TipoFac == "EditarFactura" ? "Respuesta Actualiza" : "Respuesta Envio";
                // For example, a new send of number 123 rejected by the service gives "Respuesta
                // Envio factura #123: BadRequest".
                string Resultado = Respuesta + " factura #" + oTransERP.NumeroD + ": " + response.StatusCode ;

                respuestaWS = new ceMisionRespuesta();

                System.Diagnostics.Debug.Print(Resultado);

                // StatusCode holds the HttpStatusCode enum name produced by ToString, so the cases
                // match names such as "Created" rather than numbers.
                switch (response.StatusCode)
                {
                    case "Created":
                    case "OK":                        
                        //Respuesta OK del Web Service
                        respuestaWS = response.ContentParseRest<ceMisionRespuesta>();                        
                        // The uuid stored here later decides EsError and is the uuid placed in the
                        // email body.
                        oRespProv.HaciendaRespuesta = respuestaWS.document.uuid;
                        oRespProv.XMLBase64Bytes = respuestaWS.document.attachedDocumentBase64Bytes;
                        oRespProv.TransBase64Bytes = respuestaWS.document.pdfBase64Bytes;
                        oRespProv.ProveedorRespuesta = Datos.getQR(oTF, respuestaWS.document.uuid);

                        break;
                    case "BadRequest":
                    case "NotFound":
                        Respuesta = " - DescripciÃ³n: " + response.StatusDescription;
                        respuestaWS = response.ContentParseRest<ceMisionRespuesta>();
                        
                        // A rejection whose errors contain "Duplicada" is handled like a success:
                        // the uuid in the error body is kept, a QR is built and WSRespuesta is
                        // left unset.
                        if (respuestaWS.document.errors.Where(c => c.Contains("Duplicada")).Count()>0)
                        {
                            oRespProv.HaciendaRespuesta = respuestaWS.document.uuid;
                            oRespProv.ProveedorRespuesta = Datos.getQR(oTF, respuestaWS.document.uuid);
                        }
                        else
                        {                           
                            // Builds the text from the service message, then each error with " - "
                            // after it. For example, message "X" with errors ["a","b"] adds " -
                            // DescripciÃ³n: X - a - b - ".
                            Respuesta += " - DescripciÃ³n: " + respuestaWS.message + " - ";
                            foreach (var item in respuestaWS.document.errors)
                            {
                                Respuesta += item + " - ";
                            };
                            
                            Resultado = Resultado + Respuesta;
                            // Removes a fixed phrase from the text before storing it.
                            oRespProv.WSRespuesta = Resultado.Replace("Envio AutomÃ¡tico", "");
                        }
                        break;
                    default:
                        Resultado = Resultado + " - DescripciÃ³n: " + response.StatusDescription;
                        oRespProv.WSRespuesta = Resultado.Replace("Envio AutomÃ¡tico", "");
                        break;
                }
            }
            catch (Exception e)
            {
                // Reached when the body cannot be parsed or lacks fields such as document; only
                // the exception message is recorded, and HaciendaRespuesta is not set on this
                // path.
                oRespProv.WSRespuesta = "CATCH - Hubo un problema al procesar la respuesta:" + e.Message;
            }
            
            // The error flag depends only on whether a uuid was stored, not on the status text: a
            // non-empty HaciendaRespuesta means success.
            oRespProv.EsError = oRespProv.HaciendaRespuesta.Length <= 0;
            return oRespProv;
        }

        /// <summary>
        /// Posts the email payload to the "email" path and returns a one-line summary of the reply,
        /// which is also written to the console.
        /// </summary>
        private static string EnviarCorreo(CydeTra.cConfig oConfig, cSendEmail sendEmail)
        {
            string method = "email";
            //Enviar envio_correo
            var response = PutTransaccionMision(method, sendEmail, oConfig.oFactElec.Credenciales[0], oConfig.oFactElec.Testeo);
            ceMisionRespuesta responseObject = response.ContentParseRest<ceMisionRespuesta>();

            // When the reply carries no error list, or an empty one, the success text is used
            // instead of the joined error messages.
            var erroresText = (responseObject.errors != null && responseObject.errors.Any())
                    ? String.Join(" - ", responseObject.errors.Select(c=>c.message))
                    : "Correo Enviado con éxito";

            // The "To" part shows Credenciales[2], the same value GetEmailFrom uses as the sender
            // address.
            var result =   $"Code: {response.StatusCode ?? ""}"
                                    +$", Desc: {response.StatusDescription}" 
                                    +$", Msg: {responseObject.message}" 
                                    +$", Err: {erroresText}"
                                    +$", To: {oConfig.oFactElec.Credenciales[2]}";

            Console.WriteLine(result);

            return result;

        }

        /// <summary>
        /// Builds a new RestClient for each call from the base URL plus method. It serializes obj
        /// as indented JSON, leaving out null properties, and sends it with the bearer token. It
        /// returns only the status name, the description and the body.
        /// </summary>
        private static ApiResponse PutTransaccionMision(string method, object obj, string Cta, bool esprueba )
        {
            var baseURL = esprueba ? cUrlPrueba : cUrlProd;
            var Client = new RestClient(baseURL + method);
            var request = new RestRequest(Method.POST);            

            var requestBodyData = JsonConvert.SerializeObject(obj, Formatting.Indented, new JsonSerializerSettings
            {
                NullValueHandling = NullValueHandling.Ignore
            });
            var body = requestBodyData;

            request.AddHeader("Authorization", $"Bearer {Cta}");
            request.AddHeader("cache-control", "no-cache");
            request.AddHeader("Content-Type", "application/json");
            request.AddHeader("Accept", "application/json");

            request.AddParameter("application/json", body, ParameterType.RequestBody);

            try
            {
                IRestResponse response = Client.Execute(request);

                return new ApiResponse
                {
                    StatusCode = response.StatusCode.ToString(),
                    Content = response.Content,
                    StatusDescription = response.StatusDescription
                };
            }
            catch (Exception ex)
            {

                // The fixed StatusCode text matches no case in TransaccionWSRespuesta, so a failed
                // call falls to its default branch, and the exception message takes the place of
                // the body.
                return new ApiResponse
                {
                    StatusCode = "Code and Description doesn't exist",
                    Content = ex.Message,
                    StatusDescription = ex.Message
                };                        
            }
        }

        /// <summary>
        /// Sends one email to the client address. A null byteFile sends the email without an
        /// attachment.
        /// </summary>
        public static string EnviarArchivosAdjuntos(CydeTra.cCydeTra oTF, byte[] byteFile)
        {            
            var oTransERP = oTF.oTransERP;
            var SendEmail = new cSendEmail
            {
                personalizations = GetEmailPersonalization(oTF),
                from = GetEmailFrom(oTF),
                email_to_notify = GetNotifEmail(oTransERP),
                attachments = GetAttachments(oTransERP, byteFile)
            };
            return EnviarCorreo(oTF.oConfig, SendEmail);
        }

        /// <summary>
        /// The list always holds exactly one personalization, which pairs the recipients with the
        /// template data.
        /// </summary>
        private static List<cPersonalization> GetEmailPersonalization(CydeTra.cCydeTra oTF)
        {
            var listPersonalization = new List<cPersonalization>();

            var objPersonalization = new cPersonalization
            {
                to = GetEmailToNotify(oTF.oTransERP),
                dynamic_template_data = GetEmailDynamicTemplate(oTF)

            };
            listPersonalization.Add(objPersonalization);

            return listPersonalization;
        }

        private static List<cCorreo> GetEmailToNotify(CydeTra.cTransERP oTransERP)
        {
            // For example, fiscal id 900 and company "Shop" on number 123 give "900 | Shop | 123 -
            // Shop"; the company description appears twice.
            var nameTo = $"{oTransERP.oCompanyData.idFiscal} | {oTransERP.oCompanyData.Descrip} | {oTransERP.NumeroD} - {oTransERP.oCompanyData.Descrip}";

            var toList = new List<cCorreo>
            {
                new cCorreo
                {
                    email = oTransERP.oClient.Email,
                    name = nameTo
                }
            };

            return toList;
        }

        private static cDynamicTemplateData GetEmailDynamicTemplate(CydeTra.cCydeTra oTF)
        {
            var oTransERP = oTF.oTransERP;
            // "EditarFactura" gives "NOTA DE CREDITO" and anything else gives "01". This is chosen
            // apart from the document_type_code that TransaccionWSRespuesta uses to pick the
            // endpoint.
            var TipoDocto = oTransERP.TipoFac == "EditarFactura" ? "NOTA DE CREDITO" : "01";

            var oDynamicTemplateData = new cDynamicTemplateData
            {
                subject = $"{oTransERP.ID3} | {oTransERP.oCompanyData.Descrip} | {oTransERP.NumeroD} | {TipoDocto} | {oTransERP.oCompanyData.Descrip}",
                header = new cHeaderEmail { brand_name =  oTransERP.oCompanyData.Descrip },
                body = GetBodyEmail(oTF),
                footer = GetFooterEmail(oTransERP)
            };            

            return oDynamicTemplateData;
        }

        private static cBodyEmail GetBodyEmail(CydeTra.cCydeTra oTF)
        {
            var oTransERP = oTF.oTransERP;

            // The uuid comes from the result of an earlier invoice send; it is empty or null if
            // EnviarArchivosAdjuntos runs before one. alternative_text is sent as an empty string,
            // not left out.
            var oBodyEmail = new cBodyEmail
            {
                customer_name = oTransERP.Descrip,
                document_number = oTransERP.NumeroD,
                alternative_text = "",
                uuid = oTF.oRespProv.HaciendaRespuesta
            };            

            return oBodyEmail;
        }

        private static cFooterEmail GetFooterEmail(CydeTra.cTransERP oTransERP)
        {
            // The year comes from the document date FechaE; the brand and address are fixed
            // literals, and the telephone is empty.
            var oFooterEmail = new cFooterEmail
            {
                year = oTransERP.FechaE.Year.ToString(),
                brand_name = "SIIGOPRO",
                address = "Avenida 19 No. 114 - 09 Of. 902 - 903, Bogotá",
                telephone = "",
            };

            return oFooterEmail;
        }

        private static cCorreo GetEmailFrom(CydeTra.cCydeTra oTF)
        {            
            // The sender is the third credential entry, shown under the company description.
            var fromCorreo = new cCorreo
            {
                email = oTF.oConfig.oFactElec.Credenciales[2],
                name = oTF.oTransERP.oCompanyData.Descrip
            };
            return fromCorreo;
        }

        /// <summary>
        /// Same address as GetEmailToNotify but with the client's Descrip as the display name, used
        /// for the email_to_notify field.
        /// </summary>
        private static List<cCorreo> GetNotifEmail(CydeTra.cTransERP oTransERP)
        {
            var toList = new List<cCorreo>
            {
                new cCorreo
                {
                    email = oTransERP.oClient.Email,
                    name = oTransERP.Descrip
                }
            };
            return toList;
        }

        private static List<cAttachment> GetAttachments(CydeTra.cTransERP oTransERP, byte[] byteFile)
        {
            var listAttchment = new List<cAttachment>();

            // A null file gives an empty list, not null, so attachments is still serialized as an
            // empty array, because only null values are left out.
            if (byteFile != null)
            {
                var fileBase64 = Convert.ToBase64String(byteFile);

                // The file name is the document number plus ".pdf", for example "123.pdf", and the
                // MIME field holds only "pdf".
                var attchment = new cAttachment
                {
                    content = fileBase64,
                    mime = "pdf",
                    filename = oTransERP.NumeroD + ".pdf"
                };
                listAttchment.Add(attchment);
            }

            return listAttchment;
        }
    }
}
