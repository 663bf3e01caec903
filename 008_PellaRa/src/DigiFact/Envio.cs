using System;
using System.Linq;
using CydeTra;
using CydeTra.Extensiones;
using RestSharp;
using System.Collections.Generic;
using System.Net;
using PellaRa;

namespace PellaRa.DigiFact
{
    public static partial class Envio
    {
        static Credencial credencialDigiFact;
        private static readonly string CSP_DIGIFACT_BASE_URI_TEST = System.Configuration.ConfigurationManager.AppSettings["PellaRa.DigiFact.BASE_URI_TEST"] ?? "https://test.api.example/";
        private static readonly string CSP_DIGIFACT_BASE_URI_PRO = System.Configuration.ConfigurationManager.AppSettings["PellaRa.DigiFact.BASE_URI_PRO"] ?? "https://api.example/";
        private static cToken oToken = new cToken();
        private static string sTokenCredencial;
        private static readonly object oLockEnvio = new object();

        /// <summary>
        /// Obtiene la respuesta de la peticion del WebService de DigiFact segun el SP
        /// </summary>
        /// <param name="sp">SP que se utiliza para llamar por Restfull</param>
        /// <param name="objetoEnvio">Objeto del cDocEnvio en este caso</param>
        /// <returns></returns>
        private static SYRERA.cRespREST oResponseWS(string sp, object objetoEnvio, cCydeTra oTF, string sToken)
        {
            // This sets the protocol for the whole process, not just this request, so it affects
            // every later HTTP call in the application.
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            //Obtenemos las variables de configuracion y GFE para enviarlas al String builder y armar la URI del Web Service y su metodo
            cTransERP oERP = oTF.oTransERP;
            cConfig Config = oTF.oConfig;
            var ambiente = Config.oFactElec.Testeo ? CSP_DIGIFACT_BASE_URI_TEST : CSP_DIGIFACT_BASE_URI_PRO;
            RestRequest restRequest = new RestRequest(Method.POST);
            var username = credencialDigiFact.USERNAME;
            string taxID = credencialDigiFact.TaxID;
            string StringGetPostEnvioHaciendaUrl = CSP_DIGIFACT_REQUEST_HEADER;

            switch (sp)
            {
                case CSP_DIGIFACT_TOKEN:
                    StringGetPostEnvioHaciendaUrl = CSP_DIGIFACT_CREATE_TOKEN;
                    IRestRequest token = restRequest.AddHeader(CSP_CONTENT_TYPE, CSP_APP_JSON);
                    restRequest.AddParameter(CSP_APP_JSON, objetoEnvio.toJsonLite(), ParameterType.RequestBody);
                    break;
                case CSP_DIGIFACT_ENVIAR_DOCUMENTO:
                    // The send route embeds the tax ID and the username from the credential loaded
                    // in EnviarWS, so that credential must be set before this runs.
                    StringGetPostEnvioHaciendaUrl = CSP_DIGIFACT_SEND_DOCUMENT_URI + taxID + CSP_DIGIFACT_SEND_DOCUMENT_URI_P2 + username;
                    //enviar url 
                    IRestRequest urlRequest = restRequest.AddHeader(CSP_DIGIFACT_REQ_RESPONSE_MEDIA_TYPE, CSP_APP_JSON);
                    // The token goes in the header named by CSP_DIGIFACT_REQ_CONTENT_TYPE. The GET
                    // routes below put it in the same header.
                    IRestRequest req = restRequest.AddHeader(CSP_DIGIFACT_REQ_CONTENT_TYPE, sToken);
                    IRestRequest parameter = restRequest.AddParameter(CSP_APP_JSON, objetoEnvio.toJsonLite(), ParameterType.RequestBody);
                    break;
                case CSP_DIGIFACT_SENDPDF:
                    restRequest.Method = Method.GET;
                    cTransFEL celdaObjeto = (cTransFEL)objetoEnvio;
                    var sDocType = celdaObjeto.Header.DocType;
                    // The document number is left-padded with zeros to 10 characters for the
                    // lookup route, e.g. "123" becomes "0000000123".
                    var sNumeroD = oERP.NumeroD.PadLeft(10, '0');
                    StringGetPostEnvioHaciendaUrl = CSP_PANAMA_RECEPCION_PDF_API + taxID + CSP_PANAMA_RECEPCION_PDF_API_P2 + taxID + CSP_PANAMA_RECEPCION_PDF_API_P3 + sNumeroD + CSP_PANAMA_RECEPCION_PDF_API_P4 + sDocType + CSP_PANAMA_RECEPCION_PDF_API_P5 + username;
                    IRestRequest obtencionPDF = restRequest.AddHeader(CSP_DIGIFACT_REQ_CONTENT_TYPE, sToken);
                    break;
                case CSP_PANAMA_SEND_CORREO:
                    restRequest.Method = Method.GET;
                    cRESPONSE oRespApI = (cRESPONSE)objetoEnvio;
                    StringGetPostEnvioHaciendaUrl = CSP_DIGIFACT_SEND_BODY_EMAIL + oRespApI.CUFE + CSP_DIGIFACT_SEND_P2 + taxID + CSP_DIGIFACT_SEND_P5 + username;
                    IRestRequest envioMAIL = restRequest.AddHeader(CSP_DIGIFACT_REQ_CONTENT_TYPE, sToken);
                    break;
                default:
                    break;
            }
            // The base URI is picked from the test flag on each call, and the route is appended to
            // it. A Timeout of -1 tells RestSharp to wait with no time limit.
            var options = new RestClient(ambiente + StringGetPostEnvioHaciendaUrl) { Timeout = -1 };
            try
            { 

                IRestResponse response = options.Execute(restRequest);
                return new SYRERA.cRespREST
                {
                    //Obtenemos el Codigo de la respuesta del WS, como una respuesta en string, prueba y contenido de la transaccion
                    StatusCode = response.StatusCode.ToString(),
                    Content = response.Content,
                    StatusDescription = response.StatusDescription,
                    ErrorMessage = response.ErrorMessage
                };
            }
            catch (Exception ex)
            {
                // A transport exception becomes a response with status CSP_500 and the message as
                // content, so callers always get a status to compare and never see the exception.
                return new SYRERA.cRespREST { StatusCode = CSP_500, Content = ex.Message, StatusDescription = ex.Message };
            }
        }

        /// <summary>
        /// Envía la transaccion al proveedor DigiFact
        /// </summary>
        /// <param name="sClave">Clave de seguridad de proveedor, debe venir como clave CydeTra</param>
        /// <param name="oTF">Valores generales de configuracion y de la transaccion</param>
        /// <returns></returns>
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            cRespProv oRespProv = cRespProv.ctr();
            bool bValidar = true;
            // With a wrong key the provider is never contacted, and an empty response object comes
            // back.
            if (bValidar && sClave == CSP_CLAVE)
            {
                // One send at a time: the translator's issuer, the credential and the token are
                // static and shared by every call.
                lock (oLockEnvio)
                {
                    //Hacer a cEnvioDoc -> cTransFel "Es un adaptador de transacciones"
                    cTransFEL oTransaccionEnviarFEL = DigiFactTranslator.cCydeTraToInterfaceFEL(oTF);
                    //Enviar cEnvioDoc por Ws
                    return EnviarWS(oTF, oTransaccionEnviarFEL);
                }

            }
            else
            {
                return oRespProv;
            }
        }


        /// <summary>
        /// Esta función llama al envió para el web services y se encarga de recibir su respuesta y organizarlo 
        /// para que el ERP pueda entenderlo y cree el PDF y XML a partir de la respuesta y del la transaccion EnviarWS
        /// </summary>
        /// <param name="oTF">Valores de generales de configuracion</param>
        /// <param name="oDocEnvio">Objeto de transaccion Transaccion FEL</param>
        /// <returns cRespProv>Retorna objeto respuesta de transaccion</returns>
        public static cRespProv EnviarWS(cCydeTra oTF, object oDocEnvio)
        {
            // Credentials are stored in a static field that getToken and oResponseWS read, so they
            // must be loaded before either is called.
            credencialDigiFact = Credencial.getCredencial(oTF);
            var oERP = oTF.oTransERP;
            var config = oTF.oConfig;

            //debemos instanciar el objeto cProveedorRespuesta.cs que es el encargado de tener los parametros que el ERP espera obtener
            cRespProv oRespProv = cRespProv.ctr();

            //Asignamos los parametros estandars del objeto Proveedor de respuesta
            oRespProv.CrearXML = true;
            // These fields are filled before the request, so the ERP gets them even when sending
            // fails.
            oRespProv.Numero = oERP.NumeroD;
            oRespProv.Impresora = config.CodFabricante;
            oRespProv.WSObjeto = oDocEnvio;
            oRespProv.HaciendaRespuesta = "";
            var sRespValida = "";
            try
            {
                // The token is kept in a static field across calls and is requested when none is
                // held or when it belongs to another credential. A failed login leaves Token null,
                // so the next call tries again.
                var sCredencialActual = credencialDigiFact.TaxID + "|" + credencialDigiFact.USERNAME;
                if (oToken?.Token == null || sTokenCredencial != sCredencialActual)
                {
                    oToken = getToken(oTF);
                    sTokenCredencial = sCredencialActual;
                }
                SYRERA.cRespREST oResponse = oResponseWS(CSP_DIGIFACT_ENVIAR_DOCUMENTO, oDocEnvio, oTF, oToken?.Token);
                oRespProv.WSRespuestaOri = oResponse.Content;
                // The cleaned body is saved in sRespValida before parsing, so the catch block can
                // still report it if deserialization throws.
                var sRespuesta = oResponse.Content.stSinCaracteresEsp();
                sRespValida = sRespuesta;
                if (oResponse.StatusCode == CSP_200)
                {
                    cRespAPI oRespApI = oResponse.Content.toObj<cRespAPI>();
                    switch (oRespApI.code)
                    {
                        case (int)cPropuestaFE.EFISCodigo.DF_DATA_ERROR:
                            oRespProv.EsError = true;
                            oRespProv.WSRespuesta = $"[{oRespApI.code}]-{oRespApI.message}.{oRespApI.description}";
                            
                            break;
                        case (int)cPropuestaFE.EFISCodigo.DF_PROCESADO:
                            oRespProv.EsError = false;
                            oRespProv.HaciendaRespuesta = oRespApI.authNumber;
                            oRespProv.XMLBase64Bytes = oRespApI.responseData1;
                            oRespProv.TransBase64Bytes = oRespApI.responseData3;
                            oRespProv.ProveedorRespuesta = oRespApI.url;
                            // ProtocoloAutorizacion is read from additionalInfo, so a processed
                            // response is expected to carry that object.
                            oRespProv.HaciendaRespuesta2 = oRespApI.additionalInfo.ProtocoloAutorizacion;
                            break;
                        case (int)cPropuestaFE.EFISCodigo.DF_PROCESANDO_DOC:
                            var aDetalleInfo = new List<string>();
                            aDetalleInfo = oRespApI.infoDetails.Select(x => "[" + x.dCodRes + "]-" + x.dMsgRes).ToList();


                            oRespProv.WSRespuesta = oRespProv.WSRespuesta = (string.Join(", ", aDetalleInfo) + ". " + oRespApI?.description).stSinCaracteresEsp();
                            //Si en el WSRespuesta se encuentra la palabra "objeto duplicado" procederemos a consultar la auth de ese docuemnto para el obtr HaciendaRespuesta
                            if (oRespProv.WSRespuesta.Contains(WSHACIENDA_DUPLICADO))
                            {
                                SYRERA.cRespREST bEnvioDuplicado = oResponseWS(CSP_DIGIFACT_SENDPDF, oDocEnvio, oTF, oToken?.Token);

                                if (bEnvioDuplicado.StatusCode == CSP_200)
                                {
                                    cRespAPIInfo oRespApIDuplicado = bEnvioDuplicado.Content.toObj<cRespAPIInfo>();

                                    // Only the first match is used. An empty result is reported as
                                    // an error with the provider's request message.
                                    if (oRespApIDuplicado.RESPONSE.Count > 0)
                                    {

                                        cRESPONSE oRespResponseApIDuplicado = oRespApIDuplicado.RESPONSE[0];

                                        oRespProv.HaciendaRespuesta = oRespResponseApIDuplicado.CUFE;
                                        SYRERA.cRespREST obtnerXMLD = oResponseWS(CSP_PANAMA_SEND_CORREO, oRespResponseApIDuplicado, oTF, oToken?.Token);
                                        // If the XML fetch fails, HaciendaRespuesta keeps the
                                        // CUFE, but EsError and the XML fields are left unchanged.
                                        if (obtnerXMLD.StatusCode == CSP_200)
                                        {
                                            oRespProv.EsError = false;
                                            cRespAPIInfo oRespApIDuplicadoResponse = obtnerXMLD.Content.toObj<cRespAPIInfo>();
                                            cRESPONSE oRespuestaResult = oRespApIDuplicadoResponse.RESPONSE[0];
                                            oRespProv.XMLBase64Bytes = oRespuestaResult.ResponseData1;
                                            oRespProv.TransBase64Bytes = oRespuestaResult.ResponseData3;
                                        }
                                    }
                                    else
                                    {
                                        oRespProv.EsError = true;
                                        oRespProv.WSRespuesta = $"FEL: Error de duplicados:" + oRespApIDuplicado?.REQUEST_DATA[0].Mensaje.stSinCaracteresEsp();
                                    }

                                }

                            }
                            else
                            {
                                // Any other processing detail counts as a rejection, and the
                                // detail text set above is returned as the message.
                                oRespProv.EsError = true;
                            }


                            break;
                        case (int)cPropuestaFE.EFISCodigo.DF_FIRMA_ERROR:
                            oRespProv.EsError = true;
                            oRespProv.WSRespuesta = $"[{oRespApI.code}]-{oRespApI.message.stSinCaracteresEsp()}.{oRespApI.description.stSinCaracteresEsp()}";

                            break;
                        default:
                            oRespProv.EsError = true;
                            oRespProv.WSRespuesta = $"[{oRespApI.code}]-{oRespApI.message.stSinCaracteresEsp()}.{oRespApI.description.stSinCaracteresEsp()}";
                            break;
                    }
                }
                else
                {
                    oRespProv.EsError = true;
                    oRespProv.WSRespuesta = "[" + oResponse.StatusCode + "]-" + oResponse.StatusDescription + "-" + oResponse.ErrorMessage.stSinCaracteresEsp();
                }

            }
            catch (Exception ex)
            {
                oRespProv.EsError = true;
                oRespProv.ExceptionMensaje = ex.Message;
                // On an exception the message holds the cleaned raw body if it had been read,
                // otherwise an empty string.
                oRespProv.WSRespuesta = sRespValida;
            }
            // Every outcome, success or error, is written to the console before returning.
            Console.WriteLine(oRespProv.WSRespuesta);
            return oRespProv;
        }


        /// <summary>
        /// Recupera el token del WS
        /// </summary>
        /// <param name="oTF">El objeto del cCydeTra</param>
        /// <returns></returns>
        public static cToken getToken(cCydeTra oTF)
        {
            // The login username is composed from the prefix, the tax ID, CSP_DEMO and the
            // configured user, in that order.
            Headers oLogin = new Headers
            {
                Username = CSP_USUARIO_PREFIJO + credencialDigiFact.TaxID + CSP_DEMO + credencialDigiFact.USERNAME,
                Password = credencialDigiFact.Password
            };
            // The login body is sent with no token, because this request is what obtains one.
            var oResponseToken = oResponseWS(CSP_DIGIFACT_TOKEN, oLogin, oTF, "");
            if (oResponseToken.StatusCode == CSP_200)
            {
                cToken oToken = oResponseToken.Content.toObj<cToken>();
                // Only the token, the expiry and the grantee are copied into a new instance.
                return new cToken { Token = oToken.Token, expira_en = oToken.expira_en, otorgado_a = oToken.otorgado_a };
            }
            else
                return new cToken();
        }

    }
}
