namespace PellaRa.DigiFact
{
    /// <summary>
    /// The other half of Envio: the names of the requests (case labels, so const), the headers,
    /// the routes appended to the base URI, and the reply values the sender compares.
    /// </summary>
    public static partial class Envio
    {
        // Requests handled by oResponseWS.
        private const string CSP_DIGIFACT_TOKEN = "TOKEN";
        private const string CSP_DIGIFACT_ENVIAR_DOCUMENTO = "ENVIAR_DOCUMENTO";
        private const string CSP_DIGIFACT_SENDPDF = "SENDPDF";
        private const string CSP_PANAMA_SEND_CORREO = "SEND_CORREO";

        // Headers.
        private const string CSP_CONTENT_TYPE = "Content-Type";
        private const string CSP_APP_JSON = "application/json";
        private const string CSP_DIGIFACT_REQ_RESPONSE_MEDIA_TYPE = "Accept";
        private const string CSP_DIGIFACT_REQ_CONTENT_TYPE = "Authorization";

        // Routes.
        private const string CSP_DIGIFACT_REQUEST_HEADER = "";
        private const string CSP_DIGIFACT_CREATE_TOKEN = "api/login/get_token";
        private const string CSP_DIGIFACT_SEND_DOCUMENT_URI = "api/v2/transform/nuc_json?TAXID=";
        private const string CSP_DIGIFACT_SEND_DOCUMENT_URI_P2 = "&FORMAT=XML,PDF&USERNAME=";
        private const string CSP_PANAMA_RECEPCION_PDF_API = "api/FelRequest?NIT=";
        private const string CSP_PANAMA_RECEPCION_PDF_API_P2 = "&TIPO=GET_DOC_INFO&ISSUER=";
        private const string CSP_PANAMA_RECEPCION_PDF_API_P3 = "&NUMERO=";
        private const string CSP_PANAMA_RECEPCION_PDF_API_P4 = "&DOCTYPE=";
        private const string CSP_PANAMA_RECEPCION_PDF_API_P5 = "&USERNAME=";
        private const string CSP_DIGIFACT_SEND_BODY_EMAIL = "api/FelRequest?TIPO=GET_XML_PDF&GUID=";
        private const string CSP_DIGIFACT_SEND_P2 = "&NIT=";
        private const string CSP_DIGIFACT_SEND_P5 = "&USERNAME=";

        // Login user name: prefix + tax ID + separator + user.
        private const string CSP_USUARIO_PREFIJO = "PA.";
        private const string CSP_DEMO = ".";

        // Reply values: a 200 reply as oResponseWS stores it (the HttpStatusCode name), the
        // status given to a transport exception, and the word that marks a duplicate once
        // stSinCaracteresEsp has removed spaces and punctuation.
        private const string CSP_200 = "OK";
        private const string CSP_500 = "500";
        private const string WSHACIENDA_DUPLICADO = "duplicado";

        /// <summary>
        /// The key putTransaccion compares against (see PellaRa.Secur).
        /// </summary>
        private static readonly string CSP_CLAVE = Secur.sClave();
    }

    /// <summary>
    /// Reply codes of the DigiFact send (cRespAPI.code).
    /// </summary>
    public class cPropuestaFE
    {
        public enum EFISCodigo
        {
            DF_PROCESADO = 1,
            DF_PROCESANDO_DOC = 2,
            DF_DATA_ERROR = 3,
            DF_FIRMA_ERROR = 4
        }
    }

    /// <summary>
    /// Request data echoed in a document query reply; Mensaje explains an empty result.
    /// </summary>
    public class cREQUEST_DATA
    {
        public string Mensaje { get; set; }
    }
}
