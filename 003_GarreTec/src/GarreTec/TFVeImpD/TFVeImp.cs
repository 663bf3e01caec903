/*
 * Sends electronic invoices to a remote fiscal web service and returns a filled cRespProv.
 * putTransaccion gets a bearer token through GetAuthentication, which keeps it in the shared
 * static oResAuth, then maps the transaction with InvoiceMapper and hands it to SendDocument.
 * SendDocument posts the document to "enviar" and, when that succeeds, posts a DocumentReference
 * to "generar_representacion" to fetch the printable file. Every HTTP call goes through
 * SendRequest, which turns transport exceptions into a response with code "500". SendDocument
 * reads oResAuth directly, so it depends on putTransaccion having refreshed that field first.
 */
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using CydeTra;
using CydeTra.Extensiones;
using System.Diagnostics;
using FiscalBridge;

namespace GarreTec.TFVeImpD
{
    public static class Envio
    {
        /// <summary>
        /// An app setting overrides each base URL, and the built-in value is used only when the key
        /// is absent; a configured value must end with a slash because the endpoint name is
        /// appended directly.
        /// </summary>
        static readonly string sUrlTest = System.Configuration.ConfigurationManager.AppSettings["GarreTec.TFVeImpD.UrlTest"] ?? "http://203.0.113.11:3002/Api/";
        static readonly string sUrlProd = System.Configuration.ConfigurationManager.AppSettings["GarreTec.TFVeImpD.UrlProd"] ?? "https://api.invoicing-service.example/api/";
        /// <summary>
        /// Process-wide login cache, replaced by each putTransaccion call and read by SendDocument
        /// for the status code and token.
        /// </summary>
        static cRespWSAutenticacion oResAuth = new cRespWSAutenticacion();
        /// <summary>
        /// Posts o_Body as JSON to the endpoint named by _sMetodo and returns the status, body and
        /// error text without throwing.
        /// </summary>
        private static ServiceResponse SendRequest(string _sMetodo, object o_Body, cConfig _oConfig, string _sToken)
        {
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls;
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            // Properties that are null are left out of the JSON rather than sent as null.
            string sbody = JsonConvert.SerializeObject(o_Body, Newtonsoft.Json.Formatting.Indented, new Newtonsoft.Json.JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
            // The Testeo flag in the invoicing config chooses the test or production base URL for
            // every call.
            string _url = _oConfig.oFactElec.Testeo ? sUrlTest : sUrlProd;
            var request = new RestRequest(Method.POST);
            request.AddHeader("Content-Type", "application/json");
            request.AddParameter("application/json", sbody, ParameterType.RequestBody);
            var _metod = "autenticacion";
            // Only "enviar" and "generar_representacion" add the bearer header; any other name
            // falls back to the "autenticacion" endpoint with no header.
            switch (_sMetodo)
            {
                case "autenticacion":
                    _metod = "autenticacion";
                    break;
                case "enviar":
                    _metod = "enviar";
                    request.AddHeader("Authorization", "Bearer " + _sToken);
                    break;
                case "generar_representacion":
                    _metod = "generar_representacion";
                    request.AddHeader("Authorization", "Bearer " + _sToken);
                    break;
            }
            // The URL is the base plus the endpoint name, so a base ending in "Api/" with "enviar"
            // gives "Api/enviar".
            var client = new RestClient(_url + _metod) { Timeout = -1 };
            try
            {
                var response = client.Execute(request);
                return new ServiceResponse
                {
                    StatusCode = ((int)response.StatusCode).ToString(),
                    Content = response.Content,
                    StatusDescription = response.StatusDescription,
                    ErrorMessage = response.ErrorMessage,
                };
            }
            catch (Exception e)
            {
                // Any exception from the client is reported as status "500" with its message as
                // both content and description, so callers always get a ServiceResponse.
                return new ServiceResponse
                {
                    StatusCode = "500",
                    Content = e.Message,
                    StatusDescription = e.Message,
                };
            }
        }
        /// <summary>
        /// Returns the cached login when it is still usable, otherwise logs in again and returns
        /// the fresh response, which the caller stores in oResAuth.
        /// </summary>
        private static cRespWSAutenticacion GetAuthentication(cCydeTra oTF)
        {
            ElectronicInvoiceCredentials _oTransFDEmisor = ElectronicInvoiceCredentials.FromConfig(oTF);
            // The cached token is reused only if it is non-empty, its expiracion is more than
            // ten minutes after now, and the stored user and password match the current config.
            // Changing the credentials forces a new login.
            if (!string.IsNullOrWhiteSpace(oResAuth?.token) && oResAuth.expiracion > DateTime.Now.AddMinutes(10) && oResAuth?.usuario == _oTransFDEmisor.usuario && oResAuth?.clave == _oTransFDEmisor.clave)
            {
                return oResAuth;
            }
            ConfigCredentials _oTransFDCredenciales = ConfigCredentials.FromConfig(oTF);
            var respAuth = SendRequest(
                "autenticacion",
                _oTransFDCredenciales,
                oTF.oConfig,
                ""
                );
            // When the body cannot be turned into an object, a stub holding only the HTTP status
            // description is built, so the caller still gets a message and an empty token.
            var response = respAuth.Content.toObj<cRespWSAutenticacion>();
            if (response == null)
            {
                response = new cRespWSAutenticacion { mensaje = respAuth.StatusDescription };
            }
            // The user and password are stored on the response so the cache check above can spot
            // changed credentials on the next call.
            response.usuario = _oTransFDCredenciales.usuario;
            response.clave = _oTransFDCredenciales.clave;
            Debug.WriteLine(String.Format("codigo_auth: {0}", response.codigo));
            return response;
        }
        /// <summary>
        /// Does nothing and returns an empty cRespProv unless sClave equals the value returned by
        /// DefaultText.LookupText().
        /// </summary>
        public static cRespProv putTransaccion(string sClave, cCydeTra oTF)
        {
            cRespProv oRP = cRespProv.ctr();
            var _estoy_bien = true;
            if (_estoy_bien)
            {
                if (sClave == DefaultText.LookupText())
                {
                    // OBTENER / RENOVAR TOKEN
                    oResAuth = GetAuthentication(oTF);
                    // A missing token stops the send here, and the message says whether TEST or
                    // PROD was in use.
                    if (oResAuth == null || string.IsNullOrWhiteSpace(oResAuth.token))
                    {
                        oRP.WSRespuesta = "ERROR: Autenticación falló: " + ((oTF.oConfig.oFactElec.Testeo) ? "TEST" : "PROD") + " - " + oResAuth?.mensaje;
                        return oRP;
                    }
                    // PREPARAR OBJ
                    cTransFD oTransFD = InvoiceMapper.MapTransaction(oTF);
                    // ENVIAR
                    return SendDocument(oTF, oTransFD);
                }
            }
            return oRP;
        }
        /// <summary>
        /// Uses the token and status code from oResAuth, so an auth response whose codigo is not
        /// 200 gives an error result even when it holds a token.
        /// </summary>
        private static cRespProv SendDocument(cCydeTra oTF, cTransFD oTransFD)
        {
            var _oTransFD = oTF.oTransERP;
            var _oConfig = oTF.oConfig;
            cRespProv oRP = cRespProv.ctr();
            // Number, printer code and the sent object are filled in before the call, so they are
            // present in error results too.
            oRP.Numero = _oTransFD.NumeroD;
            oRP.Impresora = _oConfig.CodFabricante;
            oRP.WSObjeto = oTransFD;
            oRP.HaciendaRespuesta = "";
            DateTime _dt = DateTime.Now;
            switch (oResAuth.codigo)
            {
                case 200:
                    // EMITIR DOCUMENTO
                    var oResFiscal = SendRequest
                        (
                        "enviar"
                        , oTransFD
                        , _oConfig
                        , oResAuth.token
                        );
                    var _rfe = oResFiscal.Content.toObj<cRespWS>();
                    Debug.WriteLine(String.Format("codigo_fe: {0} - {1} - {2} - {3}", _rfe?.resultado?.numeroControl, _dt, DateTime.Now, (DateTime.Now - _dt).Seconds));
                    // Success needs HTTP "200" and a service codigo of "201" or "202"; HTTP 200
                    // with any other codigo goes to the failure branch.
                    if (oResFiscal.StatusCode == "200" & (_rfe?.codigo == "201" || _rfe?.codigo == "202"))
                    {
                        //RESPUESTA EXITOSA
                        var _sFechaHacienda = _rfe.resultado.fechaAsignacion + "T" + _rfe.resultado.horaAsignacion;
                        oRP.EsError = false;
                        oRP.HaciendaFecha = DateTime.ParseExact(_sFechaHacienda, "yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture);
                        oRP.HaciendaRespuesta = _rfe.resultado.numeroControl;
                        oRP.ProveedorRespuesta = _rfe.resultado.autorizado;
                        oRP.CodigoQR = _rfe.resultado.urlConsulta;
                        // The serie, type and number returned for the emitted document identify it
                        // when asking for its printable form.
                        var _oTransERAD = DocumentReference.FromResponse(_rfe);
                        var oRepFiscal = SendRequest
                            (
                            "generar_representacion"
                            , _oTransERAD
                            , _oConfig
                            , oResAuth.token
                            );
                        Debug.WriteLine(String.Format("codigo_rf: {0} - {1} - {2} - {3}", oRepFiscal.StatusCode, _dt, DateTime.Now, (DateTime.Now - _dt).Seconds));
                        // A failed request for the printable form leaves EsError false, so the
                        // document still counts as emitted, only without TransBase64Bytes.
                        if (oRepFiscal.StatusCode == "200")
                        {
                            var _oResRep = oRepFiscal.Content.toObj<FileResponse>();
                            if (_oResRep?.codigo == "201")
                            {
                                oRP.TransBase64Bytes = _oResRep.archivo;
                            }
                        }
                    }
                    else
                    {
                        //RESPUESTA CON FALLA
                        oRP.EsError = true;
                        String _sResponseValidaciones = "";
                        if (_rfe?.validaciones != null)
                        {
                            // Each validation message is joined with "<br>", so ["a","b"] becomes
                            // "a<br>b".
                            _sResponseValidaciones = String.Join("<br>", _rfe.validaciones?.ToArray());
                        }
                        // The service message is used, or the HTTP description when the body did
                        // not parse, so mensaje "X" with those validations gives "X<br>a<br>b";
                        // with no validations the text ends in "<br>".
                        oRP.WSRespuesta = (_rfe?.mensaje ?? oResFiscal.StatusDescription) + "<br>" + _sResponseValidaciones;
                    }
                    break;
                default:
                    // ERROR DE AUTENTICACIÓN AL SERVICIO WEB
                    oRP.EsError = true;
                    // Reports the auth code and message, for example "401 - mensaje".
                    oRP.WSRespuesta = String.Format("{0} - {1}", oResAuth.codigo, oResAuth.mensaje);
                    break;
            }
            Debug.WriteLine(String.Format("codigo_fel: {0} - {1} - {2}", _dt, DateTime.Now, (DateTime.Now - _dt).Seconds));
            return oRP;
        }
    }
}
namespace FiscalBridge
{
    /// <summary>
    /// Login body for the "autenticacion" endpoint.
    /// </summary>
    class ConfigCredentials
    {
        public string usuario { get; set; }
        public string clave { get; set; }
        /// <summary>
        /// Reads the user from index 0 and the password from index 1 of the configured
        /// Credenciales, so the array needs at least two entries.
        /// </summary>
        public static ConfigCredentials FromConfig(cCydeTra oTF)
        {
            var _oTransERAE = new ConfigCredentials
            {
                usuario = oTF.oConfig.oFactElec.Credenciales[0],
                clave = oTF.oConfig.oFactElec.Credenciales[1],
            };
            return _oTransERAE;
        }
    }
    /// <summary>
    /// Request body for "generar_representacion" that names an already emitted document.
    /// </summary>
    class DocumentReference
    {
        public string serie { get; set; }
        public string tipoDocumento { get; set; }
        public string numeroDocumento { get; set; }
        /// <summary>
        /// Reads resultado from the emission response, so it is only called after a success check
        /// that has already read resultado.
        /// </summary>
        public static DocumentReference FromResponse(GarreTec.TFVeImpD.cRespWS _rfe)
        {
            var _oTransERAD = new DocumentReference
            {
                serie = _rfe.resultado.serie,
                tipoDocumento = _rfe.resultado.tipoDocumento,
                numeroDocumento = _rfe.resultado.numeroDocumento,
            };
            return _oTransERAD;
        }
    }
}
namespace GarreTec.TFVeImpD
{
    /// <summary>
    /// Parsed login response, with usuario and clave added locally for the cache check.
    /// </summary>
    public class cRespWSAutenticacion
    {
        public int codigo { get; set; }
        public string mensaje { get; set; }
        public string token { get; set; }
        public DateTime expiracion { get; set; }
        public string usuario { get; set; }
        public string clave { get; set; }
    }
    /// <summary>
    /// Parsed emission response; codigo is text, and validaciones carries the reasons for a
    /// rejection.
    /// </summary>
    public class cRespWS
    {
        public string codigo { get; set; }
        public string mensaje { get; set; }
        public List<string> validaciones { get; set; }
        public cResultado resultado { get; set; }
    }
    /// <summary>
    /// Emission details: the control number, assignment date and time, and query URL become fields
    /// of cRespProv.
    /// </summary>
    public class cResultado
    {
        public string imprentaDigital { get; set; }
        public string autorizado { get; set; }
        public string serie { get; set; }
        public string tipoDocumento { get; set; }
        public string numeroDocumento { get; set; }
        public string numeroControl { get; set; }
        public string fechaAsignacion { get; set; }
        public string horaAsignacion { get; set; }
        public string urlConsulta { get; set; }
    }
}
namespace FiscalBridge
{
    /// <summary>
    /// Response of "generar_representacion"; archivo is copied into TransBase64Bytes only when
    /// codigo is "201".
    /// </summary>
    class FileResponse
    {
        public string codigo { get; set; }
        public string mensaje { get; set; }
        public string archivo { get; set; }
    }
}
