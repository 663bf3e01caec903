/*
 * Sends an ERP invoice to a remote e-invoicing REST service, waits for the fiscal control number
 * and then fetches the PDF link. putTransaccion reloads credentials into the static oFactElec,
 * logs in through getUser when no token is cached, maps the transaction and hands it to
 * ProcesarRespuesta. ProcesarRespuesta posts the invoice, logs in again and retries once on
 * Unauthorized, then polls the status endpoint and finally asks for the PDF. Every HTTP call goes
 * through putPeticion, which picks the test or production base URL and turns an endpoint name into
 * a path and headers. getUser reads oFactElec, so putTransaccion must have set it first.
 */
using FiscalBridge;
using System;
using System.Diagnostics;
using System.Net;
using System.Threading;
using RestSharp;
using CydeTra;
using CydeTra.Extensiones;
using CydeTra.Func;

namespace GarreTec.Solrilin

{
    /// <summary>
    /// oFactElec and objUser are static and shared by every call. The login token is kept until
    /// the service rejects it.
    /// </summary>
    public static class Envio
    {
        /// <summary>
        /// Replaced on every putTransaccion call and read by getUser and ProcesarRespuesta.
        /// </summary>
        static ProviderCredentials oFactElec;
        /// <summary>
        /// The AppSettings key takes precedence and the literal is used only when the key is
        /// absent.
        /// </summary>
        private static readonly string WebService = System.Configuration.ConfigurationManager.AppSettings["GarreTec.Solrilin.UrlTest"] ?? "https://webapi-dev.unifactura.com.ve:4000/";
        private static readonly string WebService_Production = System.Configuration.ConfigurationManager.AppSettings["GarreTec.Solrilin.UrlProd"] ?? "https://webapi.unifactura.com.ve:4000/";
        /// <summary>
        /// One login result is shared by all callers and replaced whenever a login happens.
        /// </summary>
        private static cUser objUser = new cUser();

        /// <summary>
        /// Returns the HTTP status as the HttpStatusCode enum name, such as "OK" or "Unauthorized",
        /// so callers compare against those strings.
        /// </summary>
        static ServiceResponse putPeticion(string Endpoints, Object oBody, cConfig oConfig, string Token)
        {
            // This sets the process-wide protocol list before every request, which affects other
            // HTTP clients in the process too.
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            var sBody = oBody.toJsonLite();
            var xWebService = oConfig.oFactElec.Testeo ? WebService : WebService_Production;
            var request = new RestRequest(Method.POST);
            request.AddHeader("Accept", "application/json");
            request.AddParameter("application/json", sBody, ParameterType.RequestBody);
            // An unrecognised endpoint name still posts to the invoice path, without an
            // Authorization header.
            string sMetodo = "Factura/Send";
            switch (Endpoints)
            {
                case "putInvoice":
                    {
                        sMetodo = "Factura/Send";
                        request.AddHeader("Authorization", "Bearer " + Token);
                        break;
                    }
                case "putUser":
                    {
                        // Login is the only call sent without a bearer token.
                        sMetodo = "account/login";
                        break;
                    }
                case "getStatus":
                    {
                        sMetodo = "Factura/Status";
                        request.AddHeader("Authorization", "Bearer " + Token);
                        break;
                    }
                case "getPDF":
                    {
                        // For this endpoint oBody is the provider id, embedded in the path through
                        // its string form.
                        sMetodo = $"Factura/GetPDFById/{oBody}";
                        request.AddHeader("Authorization", "Bearer " + Token);
                        break;
                    }
            }
            // A timeout of -1 makes RestSharp wait without limit.
            RestClient client = new RestClient(xWebService + sMetodo) { Timeout = -1 };

            try
            {
                IRestResponse response = client.Execute(request);
                return new ServiceResponse { StatusCode = response.StatusCode.ToString(), Content = response.Content, StatusDescription = response.StatusDescription, ErrorMessage = response.ErrorMessage };
            }
            catch (Exception err)
            {
                // Exceptions come back as status "500" with the message in Content, which never
                // matches "OK" or "Unauthorized".
                return new ServiceResponse { StatusCode = "500", Content = err.Message, StatusDescription = err.Message };
            }
        }

        /// <summary>
        /// Posts the invoice and, if it is accepted, polls for the control number and PDF link; the
        /// returned object carries either those results or an error message.
        /// </summary>
        static cRespProv ProcesarRespuesta(cCydeTra oTF, cTransProv objProv, string Token)
        {
            var objTrans = oTF.oTransERP;
            var objConfig = oTF.oConfig;
            var objRPT = cRespProv.ctr();
            objRPT.Numero = objTrans.NumeroD;
            objRPT.Impresora = objConfig.CodFabricante;
            objRPT.WSObjeto = objProv;
            objRPT.CrearXML = true;
            objRPT.HaciendaRespuesta = "";
            
            var dStart = DateTime.Now;
            var oRES = putPeticion("putInvoice", objProv, objConfig, Token);
            // Only one retry is made, and the new login replaces the shared objUser for later
            // calls.
            if (oRES.StatusCode == HttpStatusCode.Unauthorized.ToString())
            {
                objUser = getUser(oTF);
                Token = objUser.accessToken;
                oRES = putPeticion("putInvoice", objProv, objConfig, Token);
            }
            objRPT.WSRespuestaOri = oRES.Content;
            
            var obj = oRES.Content.toObj<cRespEnviar>();
            Debug.WriteLine($"EsError: {obj.EsError}, Inicio: {dStart}, Fin: {DateTime.Now}, ; Segundos: {(DateTime.Now - dStart).Seconds}");
            if (!obj.EsError)
            {
                objRPT.EsError = false;
                // A null or empty StrongIdName is sent as "".
                var GestID = string.IsNullOrEmpty(oFactElec.StrongIdName) ? "" : oFactElec.StrongIdName;
                var objAPI = new { code = objProv.Number, strongId = GestID, type = objProv.DocumentType};
                
                var iCont = 0;
                string docNumber = "";
                // Polls every 4000 ms up to 120 times, about 8 minutes in all. A null NroControl
                // also ends the loop, because the condition only checks for the empty string.
                while ((docNumber == "") && (iCont < 120))
                {
                    Thread.Sleep(4000);
                    var objSts = putPeticion("getStatus", objAPI, objConfig, Token);
                    if(objSts.StatusCode == "OK")
                    {
                        var oRespInfo = objSts.Content.toObj<cRespInfo>();
                        // An OK reply with an empty result list counts as not yet ready.
                        if (oRespInfo.result.Count > 0)
                        {
                            objRPT.ProveedorRespuesta = oRespInfo.result[0]?.strongId;
                            docNumber = oRespInfo.result[0]?.NroControl;
                            objRPT.HaciendaRespuesta = docNumber;
                        }
                    }
                    iCont++;
                }
                Debug.WriteLine($"NroControl: {docNumber}, Inicio: {dStart}, Fin: {DateTime.Now}, ; Segundos: {(DateTime.Now - dStart).Seconds}");

                // The PDF is requested even when polling timed out, using whatever
                // ProveedorRespuesta holds at that point.
                var objPRF = putPeticion("getPDF", objRPT.ProveedorRespuesta, objConfig, Token);
                if (objPRF.StatusCode == "OK")
                {
                    var oRespPDF = objPRF.Content.toObj<cRespPDF>();
                    
                    // Downloads the file at the returned URL and stores its bytes as Base64
                    // together with the URL.
                    objRPT.TransBase64Bytes = oRespPDF.result.url.DescargarYConvertirABase64();
                    objRPT.URLPDF = oRespPDF.result.url;
                }
                Debug.WriteLine($"codDoc: {objPRF.StatusCode}, Inicio: {dStart}, Fin: {DateTime.Now}, ; Segundos: {(DateTime.Now - dStart).Seconds}");

                // The raw reply is cleared on success and kept on error for diagnosis.
                objRPT.WSRespuestaOri = null;
            }
            else
            {
                objRPT.EsError = true;
                // Only the first reported error is shown, prefixed with the HTTP status name.
                var sMsg = obj.Errors[0].Message;
                objRPT.WSRespuesta = $"Error: {oRES.StatusCode} " + sMsg;
            }


            return objRPT;
        }
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            oFactElec = ProviderCredentials.FromConfig(oTF);
            var oRspSrvFisc = cRespProv.ctr();
            var Continuar = true;
            // When the key does not match, an empty response is returned and no request is sent.
            if (Continuar && (sClave == DefaultText.LookupText()))
            {
               
                var Token = objUser?.accessToken;
                // Logs in only when no token is cached. A cached token is reused until the service refuses it.
                if (objUser?.accessToken == null)
                {
                    objUser = getUser(oTF);
                    if ((objUser != null) && (objUser.accessToken != null))
                    {
                        Token = objUser.accessToken;
                        
                    }
                    else
                    {
                        // Reports whether production is on, plus any information messages from the
                        // login reply.
                        oRspSrvFisc.WSRespuesta = $"Error en credenciales. Producción: {(oTF.oConfig.oFactElec.Testeo ? "OFF" : "ON")}  ({(objUser.information == null ? "" : string.Join(", ", objUser.information))})";
                        return oRspSrvFisc;
                    }
                }
                // The mapper receives the logged-in user, so it runs only after a token has been
                // obtained.
                var oTransFiscal = TransProvMapper.BuildTransProv(oTF, objUser);
                var oRespSrvFisc = ProcesarRespuesta(oTF, oTransFiscal, Token);
                return oRespSrvFisc;
            }
            else
                return oRspSrvFisc;
        }
        
        /// <summary>
        /// On any non-OK reply it returns a fresh cUser, whose missing token putTransaccion treats
        /// as a credentials error.
        /// </summary>
        public static cUser getUser(cCydeTra oTF)
        {
            var oTokenRequest = new { username = oFactElec.UserName, password = oFactElec.Password };
            var oRES = putPeticion("putUser", oTokenRequest, oTF.oConfig, "");
            if (oRES.StatusCode == "OK")
            {
                var objUser = oRES.Content.toObj<cUser>();
                // Prints only a mask, so the token never reaches the console.
                Console.WriteLine("Token: " + (objUser.accessToken == null ? "" : "****"));
                return objUser;
            }
            else
                return new cUser();
        }

    }
}
