/*
 * Runs one e-CF submission as up to three POSTs to the CyneNex service: login, send and status.
 * Each reply is folded into the cRespProv returned to the caller. SendRequest chooses the test or
 * production base URL from oFactElec.Testeo and posts the body as JSON. putTransaccion calls it in
 * that order and returns right after a failed login or send, so the send never runs without a
 * token and the status query never runs for a rejected document.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Net;
using RestSharp;
using CydeTra;
using CydeTra.Extensiones;

namespace TelteVan.CyneNex
{
    /// <summary>
    /// Sends a Dominican e-CF to the CyneNex service: login (cLogin -> cRespLogin), send of the document that
    /// Transaccion.CtrTransaccion builds (cTransaccion -> cRespEnviar) and its status (-> cRespEstatusDocumento).
    /// The login token is kept in a static field and reused until it expires or the credentials change.
    /// </summary>
    public static class Envio
    {
        /// <summary>
        /// The method name is appended straight to these base URLs, so a URL set in appSettings
        /// needs its trailing '/'.
        /// </summary>
        static readonly string sUrlTest = ConfigurationManager.AppSettings["TelteVan.CyneNex.UrlTest"] ?? "https://test.cynenex.example/api/";
        static readonly string sUrlProd = ConfigurationManager.AppSettings["TelteVan.CyneNex.UrlProd"] ?? "https://api.cynenex.example/api/";
        /// <summary>
        /// Credentials of the last login. They are compared as JSON with the current ones, so a
        /// change of user, password or RNC forces a new login.
        /// </summary>
        static cLogin oLoginToken;
        static cRespLogin oToken;

        private static IRestResponse SendRequest(string sMetodo, object oBody, cConfig oConfig)
        {
            // This is a process-wide setting, reassigned on every request, so it also applies to
            // any connection opened afterwards.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            var request = new RestRequest(Method.POST);
            request.AddHeader("Accept", "application/json");
            request.AddParameter("application/json", oBody.toJsonLite(), ParameterType.RequestBody);
            var client = new RestClient((oConfig.oFactElec.Testeo ? sUrlTest : sUrlProd) + sMetodo) { Timeout = -1 };
            return client.Execute(request);
        }

        /// <summary>
        /// Every failure returns early with only WSRespuesta set. EsError is assigned only on the
        /// success path.
        /// </summary>
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            cTransERP oTransERP = oTF.oTransERP;
            cConfig oConfig = oTF.oConfig;
            cRespProv oRP = cRespProv.ctr();
            oRP.Numero = oTransERP.NumeroD;
            oRP.Impresora = oConfig.CodFabricante;
            oRP.HaciendaRespuesta = "";

            // LOGIN
            var oCred = new cLogin { usuario = oConfig.oFactElec.Credenciales[0], clave = oConfig.oFactElec.Credenciales[1], rnc = RegConfig.getDocumentoFEACteValues(oTF).RNC };
            // A new login runs when no token is cached, its expiry has passed or the credentials
            // differ. An expiry that fails to parse becomes DateTime.MinValue, so the next call
            // logs in again.
            if (string.IsNullOrWhiteSpace(oToken?.token) || oToken.FechaEx <= DateTime.Now || oLoginToken?.toJson() != oCred.toJson())
            {
                var oResLogin = SendRequest("login", oCred, oConfig);
                // An empty or unparseable body becomes a reply holding only the transport error,
                // which leaves token empty and leads to the authentication error below.
                oToken = oResLogin.Content.toObj<cRespLogin>() ?? new cRespLogin { mensaje = oResLogin.ErrorMessage };
                oToken.FechaEx = DateTime.TryParse(oToken.fechaExpiracion, out DateTime dtExp) ? dtExp : DateTime.MinValue;
                // Stored even when the login fails; the empty token still forces a retry on the
                // next call.
                oLoginToken = oCred;
                if (string.IsNullOrWhiteSpace(oToken.token))
                {
                    oRP.WSRespuesta = $"ERROR: Autenticación falló: {(oConfig.oFactElec.Testeo ? "TEST" : "PROD")} - {oToken.codigo} - {oToken.mensaje}";
                    return oRP;
                }
            }

            // ENVIAR
            cTransaccion oTransaccion = Transaccion.CtrTransaccion(oTF, oToken.token);
            oRP.WSObjeto = oTransaccion;
            var oResEnv = SendRequest("enviar", oTransaccion, oConfig);
            oRP.WSRespuestaOri = oResEnv.Content;
            var oEnv = oResEnv.Content.toObj<cRespEnviar>() ?? new cRespEnviar { mensaje = oResEnv.ErrorMessage };
            // A non-200 status and a 200 with procesado false both count as failures. For example,
            // 400 with title "Bad Request" yields "400 - Bad Request" followed by the errors JSON.
            if (oResEnv.StatusCode != HttpStatusCode.OK || !oEnv.procesado)
            {
                // A problem-details reply carries title and errors instead of mensaje.
                oRP.WSRespuesta = $"{(int)oResEnv.StatusCode} - {oEnv.mensaje ?? oEnv.title} {oEnv.errors?.toJson()}".Trim();
                return oRP;
            }
            oRP.XMLBase64Bytes = oEnv.xmlBase64;

            // ESTATUS
            string sNCF = oTransaccion.DocumentoElectronico.Encabezado.IdentificacionDocumento.NCF;
            // The status is looked up by the NCF of the built document, not by NumeroD.
            var oResEst = SendRequest("estatus", new { Token = oToken.token, RNC = oCred.rnc, NCF = sNCF }, oConfig);
            var oEst = oResEst.Content.toObj<cRespEstatusDocumento>() ?? new cRespEstatusDocumento { mensaje = oResEst.ErrorMessage };
            if (oEst.procesado)
            {
                oRP.EsError = false;
                oRP.HaciendaRespuesta = sNCF;
                oRP.HaciendaFecha = DateTime.Now;
                oRP.ProveedorRespuesta = oEst.mensaje;
                oRP.TransBase64Bytes = oEst.archivo;
                // The raw send reply is cleared only on success; failures keep it.
                oRP.WSRespuestaOri = null;
            }
            else
            {
                // Observations are joined with "<br>" as the other senders do.
                oRP.WSRespuesta = string.Join("<br>", new[] { oEst.mensaje }.Concat(oEst.observaciones?.Select(o => $"{o.codigo} - {o.mensaje}") ?? Enumerable.Empty<string>()));
            }
            return oRP;
        }
    }
}
