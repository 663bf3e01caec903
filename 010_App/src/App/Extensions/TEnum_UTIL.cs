using System;


namespace App.Extensions
{
    /// <summary>
    /// The HttpCodeKind values are numerically equal to HTTP status codes, so casting to int
    /// matches HttpStatusCode.
    /// </summary>
    internal enum ValidationMode
    {
        Disabled = 0,
        Basic = 1,
        Strict = 2
    }
    internal enum Level
    {
        None = 0,
        SQLClient = 1,
        OleDb = 2,
        ODBC = 3,
        Sql = SQLClient,
    }                      
    /// <summary>
    /// Several names share one value: Redirect and Relocated are 300, Moved and MovedPermanently
    /// 301, Found and Elsewhere 302, SeeOther and Redirected 303, TemporaryRedirect and Temporary
    /// 307. ToString on such a value may return either name, so don't compare names.
    /// </summary>
    internal enum HttpCodeKind
    {
        //=== Informativo - 1xx ================================================================================        
        Queued = 100,
        Processing = 101,
        //=== Informativo - 1xx ================================================================================
        //=== Success     - 2xx ================================================================================        
        Success = 200, //Ok                            
        /// <summary>
        /// The same enum serves as an error code in TInfoEstatus_DTO.Error, where Success (200)
        /// means no error.
        /// </summary>
        Created = 201, //error_created_
        Accepted = 202, //error_accepted_
        NonAuthoritative = 203, //error_no_authoritative_info_
        NoContent = 204, //error_no_content_
        ResetContent = 205, //error_reset_content_
        PartialContent = 206, //error_partial_content_
        //=== Success     - 2xx ================================================================================        
        //=== Redirection - 3xx ================================================================================                 
        Redirect = 300, //(Múltiples) Opciones (Moved Permanetly -> Redirect)                                    
        Relocated = 300,
        Moved = 301, //Movido Preventivamente (Ok)
        MovedPermanently = 301,
        Found = 302, //Encontrado con Otra URL (Ok)                      
        Elsewhere = 302,
        SeeOther = 303, //Ve Ver a Otra URL (Probar conexión a otro Host)
        Redirected = 303,
        NotModified = 304, //Sin Respuesta (guardarla temp)
        UseProxy = 305, //Usar un Proxy (configurar app con proxy's disponibles y tratar de conectar con ellos)
        Unused = 306, //Cambiar Proxy Temporal (Detener operaciones con el Proxy -> volver a intentar conexión)
        TemporaryRedirect = 307, //Redirigido Temporalmente                              
        Temporary = 307,
        //=== Redirection - 3xx ================================================================================
        //=== Client Error - 4xx ===============================================================================                
        BadRequest = 400, //Bad Request
        Unauthorized = 401, //No Autorizado (Activar Login y volver a intentar)
        PaymentRequired = 402, //Pago Requerido (Activar Pagina para la suscripción/cambio de método de pago) 
        Forbidden = 403, //No existe o no tiene permiso Recurso        
        NotFound = 404, //No Encontrado        
        MethodNotAllowed = 405, //Método no Válido        
        NotAcceptable = 406, //No Aceptable        
        ProxyAuthRequired = 407, //Requiere Autentificación del Proxy (Configurar Proxy's)   
        RequestTimeout = 408, //Tiempo de Solicitud Expirado
        Conflict = 409, //Conflicto        
        Gone = 410, //Se fue        
        LengthRequired = 411, //Longitud Requerida
        PreconditionFailed = 412, //Error de Condición Previa
        PayloadTooLarge = 413, //Entidad Solicitud Demasiado Larga        
        UriTooLong = 414, //Uri de la Solicitud Demasido Larga        
        UnsupportedMediaType = 415, //Tipo de Medio no Soportado        
        RangeNotSatisfiable = 416, //Rango No Válido        
        ExpectationFailed = 417, //Fallo Esperado        
        /// <summary>
        /// Values from 418 to 425 are not defined; casting one of them gives an unnamed enum value.
        /// </summary>
        UpgradeRequired = 426, //Actualización Requerida        
        //=== Client Error - 4xx ===============================================================================
        //=== Server Error - 5xx ===============================================================================        
        InternalError = 500, //Error Interno        
        NotImplemented = 501, //No Implementado        
        BadGateway = 502, //(Puerta de Enlace) Incorrecta        
        ServiceUnavailable = 503, //Servicio No Disponible        
        GatewayTimeout = 504, //Tiempo de Conexión Agotado        
        VersionNotSupported = 505, //Version HTTP No Soportada                
    }    
}
