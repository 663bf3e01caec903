using System;
namespace App.Extensions
{
  internal sealed class LicenseHttpClient : IDisposable
  {
    private string _url;
    private string _queryString;
    private ContentType _contentFormat;
    private int _timeout;
    private bool _isSuccess;
    private string _errorMessage;
    private string _authToken;
    private string _apiKey;
    public System.Net.HttpStatusCode LastStatusCode;
    private bool _disposed;

    public LicenseHttpClient()
    {
      _url = "";
      _queryString = "";
      _contentFormat = (ContentType)EmbeddedDataReader.ReadInt32(6938);
      _timeout = EmbeddedDataReader.ReadInt32(6942);
      _isSuccess = EmbeddedDataReader.ReadInt32(6946) != 0;
      _errorMessage = "";
      _authToken = "";
      _apiKey = "";
      _disposed = EmbeddedDataReader.ReadInt32(6950) != 0;
    }

    public bool IsSuccess
    {
      get
      {
        return _isSuccess;
      }

      set
      {
        _isSuccess = value;
      }
    }

    /// <summary>
    /// Mensaje de error cuando no se logra comunicar con el servidor de licenciamiento
    /// </summary>
    public string ErrorMessage
    {
      get
      {
        return _errorMessage;
      }

      set
      {
        _errorMessage = value;
      }
    }

    /// <summary>
    /// URL de la API Services de Licenciamiento
    /// </summary>
    public string Url
    {
      get
      {
        return _url;
      }

      set
      {
        _url = value;
      }
    }

    /// <summary>
    /// Identificador de la aplicación que tiene que estar licenciada en el sistema  de Licenciamiento
    /// </summary>
    public string QueryString
    {
      get
      {
        return _queryString;
      }

      set
      {
        _queryString = value;
      }
    }

    /// <summary>
    /// Indica el tipo de formato de los parámetros de Entrada y Salida
    /// </summary>
    public ContentType ContentFormat
    {
      get
      {
        return _contentFormat;
      }

      set
      {
        _contentFormat = value;
      }
    }

    /// <summary>
    /// Tiempo de espera de las peticiones a la API
    /// </summary>
    public int Timeout
    {
      get
      {
        return _timeout;
      }

      set
      {
        _timeout = value;
      }
    }

    public string AuthToken
    {
      get
      {
        return _authToken;
      }

      set
      {
        _authToken = value;
      }
    }

    public string ApiKey
    {
      get
      {
        return _apiKey;
      }

      set
      {
        _apiKey = value;
      }
    }
    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios sin parámetro de entrada
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TClassGeneric_DTO<TInfo, TData> GetObject<TInfo, TData>(string requestUri, bool encrypt = true, bool compress = true)
      where TInfo : BraneNix.DTO.TInfoEstatus_DTO, new()
      where TData : class, new()
    {
      var Result = new BraneNix.DTO.TClassGeneric_DTO<TInfo, TData>();
      var aJson = new BraneNix.DTO.TJsonHelper_DTO();
      this.Url = requestUri;
      string returnResult = GetResponseText();
      // Success is compared against a value read from embedded data rather than true, so the body
      // is parsed only when the transport step left IsSuccess matching that value. When it does
      // not match, Result is returned as freshly constructed, with neither Data nor Info filled.
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6662))
      {
        var statusCode = LastStatusCode;
        // Only one exact status code leads to Data. Any other code that still produced a body is
        // treated as a status reply and goes to Info.
        if ((int)statusCode == EmbeddedDataReader.ReadInt32(6666))
        {
          // InicializarData de la Clase Respuesta de Datos
          Result.Data = aJson.DecryptAndDeserialize<TData>(returnResult, encrypt, compress);
        }
        else
        {
          // InicializarInfo de la Clase Respuesta de Estado
          Result.Info.Update(returnResult);
        }
      }

      aJson = null;
      return Result;
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios sin parámetro de entrada
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TListGeneric_DTO<TInfo, TData> GetList<TInfo, TData>(string requestUri, bool encrypt = true, bool compress = true)
      where TInfo : BraneNix.DTO.TInfoEstatus_DTO, new()
      where TData : class, new()
    {
      var Result = new BraneNix.DTO.TListGeneric_DTO<TInfo, TData>();
      var aJson = new BraneNix.DTO.TJsonHelper_DTO();
      this.Url = requestUri;
      string returnResult = GetResponseText();
      // Same flow as GetObject, but the data branch deserializes a list instead of a single
      // object.
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6670))
      {
        var statusCode = LastStatusCode;
        if ((int)statusCode == EmbeddedDataReader.ReadInt32(6674))
        {
          // InicializarData de la Clase Respuesta de Datos
          Result.Data = aJson.DecryptAndDeserializeList<TData>(returnResult, encrypt, compress);
        }
        else
        {
          // InicializarInfo de la Clase Respuesta de Estado
          Result.Info.Update(returnResult);
        }
      }

      aJson = null;
      return Result;
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios con parámetro
    /// dataIn[el parámetro de entrada] de tipo serializable
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TClassGeneric_DTO<TInfo, TData> PostObject<TInfo, TData>(object dataIn, string requestUri, bool encrypt = true, bool compress = true)
      where TInfo : BraneNix.DTO.TInfoEstatus_DTO, new()
      where TData : class, new()
    {
      if (ArgumentGuard.IsNull(dataIn))
      {
        ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21309));
      }

      var Result = new BraneNix.DTO.TClassGeneric_DTO<TInfo, TData>();
      // The helper is built from the same encrypt and compress flags that are later used to decode
      // the reply, so the request and reply formats stay paired.
      var aJson = new BraneNix.DTO.TJsonHelper_DTO(dataIn, encrypt, compress);
      this.Url = requestUri;
      string returnResult = PostRaw(aJson.ToJson());
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6678))
      {
        var statusCode = LastStatusCode;
        // The status is turned into an offset from a base code so that one inclusive range check
        // covers a band of codes. With a base of b and a width of w, codes b through b+w are
        // accepted and everything else is routed to Info.
        int statusOffset = (int)statusCode - EmbeddedDataReader.ReadInt32(6682);
        if (statusOffset >= 0 && statusOffset <= EmbeddedDataReader.ReadInt32(6686))
        {
          // InicializarData de la Clase Respuesta de Datos
          Result.Data = aJson.DecryptAndDeserialize<TData>(returnResult, encrypt, compress);
        }
        else
        {
          // InicializarInfo de la Clase Respuesta de Estado
          Result.Info.Update(returnResult);
        }
      }

      aJson = null;
      return Result;
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios con parámetro
    /// jsonHelper[el parámetro de entrada ya serializado]
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TClassGeneric_DTO<TInfo, TData> PostObjectFromHelper<TInfo, TData>(BraneNix.DTO.TJsonHelper_DTO jsonHelper, string requestUri, bool encrypt = true, bool compress = true)
      where TInfo : BraneNix.DTO.TInfoEstatus_DTO, new()
      where TData : class, new()
    {
      var Result = new BraneNix.DTO.TClassGeneric_DTO<TInfo, TData>();
      this.Url = requestUri;
      // The caller supplies an already-built helper, so the encrypt and compress flags passed here
      // must match how that helper was built, or the reply will not decode.
      string returnResult = PostRaw(jsonHelper.ToJson());
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6690))
      {
        var statusCode = LastStatusCode;
        // Same inclusive band check as PostObject, taking its base and width from separate
        // embedded entries.
        int statusOffset = (int)statusCode - EmbeddedDataReader.ReadInt32(6694);
        if (statusOffset >= 0 && statusOffset <= EmbeddedDataReader.ReadInt32(6698))
        {
          // InicializarData de la Clase Respuesta de Datos
          Result.Data = jsonHelper.DecryptAndDeserialize<TData>(returnResult, encrypt, compress);
        }
        else
        {
          // InicializarInfo de la Clase Respuesta de Estado
          Result.Info.Update(returnResult);
        }
      }

      jsonHelper = null;
      return Result;
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios con parámetro
    /// dataIn[el parámetro de entrada] de tipo serializable
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TInfoEstatus_DTO PostObject(object dataIn, string requestUri, bool encrypt = true, bool compress = true)
    {
      if (ArgumentGuard.IsNull(dataIn))
        ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21309));
      var aJson = new BraneNix.DTO.TJsonHelper_DTO(dataIn, encrypt, compress);
      this.Url = requestUri;
      string returnResult = PostRaw(aJson.ToJson());
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6702))
      {
        aJson = null;
        // This overload returns only the status object. When the call is not judged successful it
        // returns null rather than an empty status.
        return JsonExtensions.FromJson<BraneNix.DTO.TInfoEstatus_DTO>(returnResult);
      }
      else
      {
        aJson = null;
        return default(BraneNix.DTO.TInfoEstatus_DTO);
      }
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios con parámetro
    /// dataIn[el parámetro de entrada] de tipo serializable
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TClassGeneric_DTO<TInfo, TData> PutObject<TInfo, TData>(object dataIn, string requestUri, bool encrypt = true, bool compress = true)
      where TInfo : BraneNix.DTO.TInfoEstatus_DTO, new()
      where TData : class, new()
    {
      if (ArgumentGuard.IsNull(dataIn))
      {
        ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21309));
      }

      var Result = new BraneNix.DTO.TClassGeneric_DTO<TInfo, TData>();
      var aJson = new BraneNix.DTO.TJsonHelper_DTO(dataIn, encrypt, compress);
      this.Url = requestUri;
      string returnResult = PutRaw(aJson.ToJson());
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6706))
      {
        var statusCode = LastStatusCode;
        // Unlike POST, which accepts a band of codes, PUT accepts exactly two distinct status
        // codes as a data reply.
        if ((int)statusCode == EmbeddedDataReader.ReadInt32(6710) || (int)statusCode == EmbeddedDataReader.ReadInt32(6714))
        {
          // InicializarData de la Clase Respuesta de Datos
          Result.Data = aJson.DecryptAndDeserialize<TData>(returnResult, encrypt, compress);
        }
        else
        {
          // InicializarInfo de la Clase Respuesta de Estado
          Result.Info.Update(returnResult);
        }
      }

      aJson = null;
      return Result;
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios con parámetro
    /// jsonHelper[el parámetro de entrada ya serializado]
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TClassGeneric_DTO<TInfo, TData> PutObjectFromHelper<TInfo, TData>(BraneNix.DTO.TJsonHelper_DTO jsonHelper, string requestUri, bool encrypt = true, bool compress = true)
      where TInfo : BraneNix.DTO.TInfoEstatus_DTO, new()
      where TData : class, new()
    {
      var Result = new BraneNix.DTO.TClassGeneric_DTO<TInfo, TData>();
      this.Url = requestUri;
      string returnResult = PutRaw(jsonHelper.ToJson());
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6718))
      {
        var statusCode = LastStatusCode;
        if ((int)statusCode == EmbeddedDataReader.ReadInt32(6722) || (int)statusCode == EmbeddedDataReader.ReadInt32(6726))
        {
          // InicializarData de la Clase Respuesta de Datos
          Result.Data = jsonHelper.DecryptAndDeserialize<TData>(returnResult, encrypt, compress);
        }
        else
        {
          // InicializarInfo de la Clase Respuesta de Estado
          Result.Info.Update(returnResult);
        }
      }

      jsonHelper = null;
      return Result;
    }

    /// <summary>
    /// Método general que invoca los métodos de la API de Servicios con parámetro
    /// dataIn[el parámetro de entrada] de tipo serializable
    /// </summary>
    /// <param name="requestUri">Método a invocar en la API</param>
    public BraneNix.DTO.TInfoEstatus_DTO PutObject(object dataIn, string requestUri, bool encrypt = true, bool compress = true)
    {
      if (ArgumentGuard.IsNull(dataIn))
        ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21309));
      var aJson = new BraneNix.DTO.TJsonHelper_DTO(dataIn, encrypt, compress);
      this.Url = requestUri;
      string returnResult = PutRaw(aJson.ToJson());
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6730))
      {
        aJson = null;
        // Returns null instead of an empty status object when the call is not judged successful.
        return JsonExtensions.FromJson<BraneNix.DTO.TInfoEstatus_DTO>(returnResult);
      }
      else
      {
        aJson = null;
        return default(BraneNix.DTO.TInfoEstatus_DTO);
      }
    }

    /// <summary>
    /// Método interno que envía el objeto Json a la API
    /// </summary>
    /// <param name="jsonPost">Objecto Json enviado al API</param>
    /// <returns>Respuesta de la API en texto</returns>
    public string PostRaw(string jsonPost)
    {
      byte[] sByteJSONData = null;
      // ValidateSettings resets IsSuccess and ErrorMessage. It must run before the request is
      // built, because the whole send is skipped when the settings check fails.
      IsSuccess = ValidateSettings(EmbeddedDataReader.ReadInt32(6734) != 0);
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6738))
      {
        try
        {
          // Url is rewritten in place. Callers must assign Url before each call, or a second call
          // will append the query string again. Here the query string is wrapped by the same
          // separator on both sides, while PutRaw adds it only in front.
          if (QueryString != null ? QueryString.Trim().Length > EmbeddedDataReader.ReadInt32(6742) : EmbeddedDataReader.ReadInt32(6746) != 0)
          Url = Url + EmbeddedStringReader.ReadString(13736) + QueryString + EmbeddedStringReader.ReadString(13736);
          sByteJSONData = System.Text.Encoding.UTF8.GetBytes(jsonPost);
          // Wrapping Url in Uri makes a malformed address throw UriFormatException. That is not a
          // WebException, so it is not caught here and reaches the caller.
          var oRequest = (System.Net.HttpWebRequest)System.Net.WebRequest.Create(new Uri(this.Url));
          oRequest.ContentType = EnumExtensions.GetDescription(this.ContentFormat) + EmbeddedStringReader.ReadString(20303);
          // ContentLength must equal the UTF-8 byte count, not the string length, or the request
          // body is cut off or the send fails. For example, "ñ" is 1 char but 2 bytes.
          oRequest.ContentLength = sByteJSONData.Length;
          oRequest.Timeout = this.Timeout;
          oRequest.ReadWriteTimeout = EmbeddedDataReader.ReadInt32(6750);
          oRequest.KeepAlive = EmbeddedDataReader.ReadInt32(6754) != 0;
          oRequest.UserAgent = EmbeddedStringReader.ReadString(20332);
          // The header is sent only when the token has non-blank content after trimming, so a
          // value of spaces alone adds nothing.
          if (string.IsNullOrEmpty(AuthToken) ? EmbeddedDataReader.ReadInt32(6762) != 0 : AuthToken.Trim().Length > EmbeddedDataReader.ReadInt32(6758))
          {
            // This uses the single-string Headers.Add overload, which takes the header name and
            // value in one string. The prefix read from embedded data supplies the name part.
            oRequest.Headers.Add(EmbeddedStringReader.ReadString(21352) + AuthToken);
          }

          if (string.IsNullOrEmpty(ApiKey) ? EmbeddedDataReader.ReadInt32(6770) != 0 : ApiKey.Trim().Length > EmbeddedDataReader.ReadInt32(6766))
          {
            oRequest.Headers.Add(EmbeddedStringReader.ReadString(21397) + ApiKey);
          }

          oRequest.Method = EmbeddedStringReader.ReadString(20545);
          using (System.IO.Stream cRequestStream = oRequest.GetRequestStream())
          {
            cRequestStream.Write(sByteJSONData, EmbeddedDataReader.ReadInt32(6774), sByteJSONData.Length);
            cRequestStream.Flush();
            cRequestStream.Close();
          }

          // Unlike PutRaw and GetResponseText, this path reads the reply inline rather than
          // through ReadResponse, so IsSuccess and ErrorMessage keep whatever ValidateSettings
          // set.
          using (System.Net.HttpWebResponse oResponse = (System.Net.HttpWebResponse)oRequest.GetResponse())
          {
            LastStatusCode = oResponse.StatusCode;
            using (var oread = new System.IO.StreamReader(oResponse.GetResponseStream()))
            {
              // jsonPost is reused. From here it holds the reply body, not the request.
              jsonPost = oread.ReadToEnd();
            }

            oResponse.Close();
          }

          oRequest = null;
        }
        catch (System.Net.WebException cWebException)
        {
          jsonPost = ReadWebException(cWebException);
        }
        finally
        {
          // An empty reply marks the call as failed with a fixed message, even when the server
          // answered successfully with an empty body. If an exception other than WebException was
          // thrown, this still runs before that exception propagates.
          if (ArgumentGuard.IsNullOrEmpty(jsonPost))
          {
            IsSuccess = EmbeddedDataReader.ReadInt32(6778) != 0;
            ErrorMessage = EmbeddedStringReader.ReadString(21440);
          }

          sByteJSONData = null;
        }
      }

      return jsonPost;
    }

    /// <summary>
    /// Método interno que envía el objeto Json a la API para actualizar
    /// </summary>
    /// <param name="jsonPost">Objecto Json enviado al API</param>
    /// <returns>Respuesta de la API en texto</returns>
    public string PutRaw(string jsonPost)
    {
      byte[] sByteJSONData = null;
      IsSuccess = ValidateSettings(EmbeddedDataReader.ReadInt32(6782) != 0);
      if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6786))
      {
        try
        {
          // Only a leading separator is added here, unlike PostRaw, which wraps the query string
          // on both sides.
          if (QueryString == null ? EmbeddedDataReader.ReadInt32(6794) != 0 : QueryString.Trim().Length > EmbeddedDataReader.ReadInt32(6790))
          {
            Url = Url + EmbeddedStringReader.ReadString(13736) + QueryString;
          }

          sByteJSONData = System.Text.Encoding.UTF8.GetBytes(jsonPost);
          // This passes the raw string rather than a Uri. WebRequest.Create parses it itself, and
          // malformed values throw a non-WebException error that propagates.
          var oRequest = (System.Net.HttpWebRequest)System.Net.WebRequest.Create(this.Url);
          oRequest.ContentType = EnumExtensions.GetDescription(this.ContentFormat) + EmbeddedStringReader.ReadString(20303);
          oRequest.ContentLength = sByteJSONData.Length;
          oRequest.Timeout = this.Timeout;
          oRequest.UserAgent = EmbeddedStringReader.ReadString(20332);
          if (string.IsNullOrEmpty(AuthToken) ? EmbeddedDataReader.ReadInt32(6802) != 0 : AuthToken.Trim().Length > EmbeddedDataReader.ReadInt32(6798))
          {
            oRequest.Headers.Add(EmbeddedStringReader.ReadString(21352) + AuthToken);
          }

          if (string.IsNullOrEmpty(ApiKey) ? EmbeddedDataReader.ReadInt32(6810) != 0 : ApiKey.Trim().Length > EmbeddedDataReader.ReadInt32(6806))
          {
            oRequest.Headers.Add(EmbeddedStringReader.ReadString(21397) + ApiKey);
          }

          oRequest.Method = EmbeddedStringReader.ReadString(21537);
          using (System.IO.Stream cRequestStream = oRequest.GetRequestStream())
          {
            cRequestStream.Write(sByteJSONData, EmbeddedDataReader.ReadInt32(6814), sByteJSONData.Length);
            cRequestStream.Flush();
            cRequestStream.Close();
          }

          // ReadResponse resets ErrorMessage and sets IsSuccess itself, overriding the values left
          // by validation.
          jsonPost = ReadResponse((System.Net.HttpWebResponse)oRequest.GetResponse());
          oRequest = null;
        }
        catch (System.Net.WebException cWebException)
        {
          jsonPost = ReadWebException(cWebException);
        }
        finally
        {
          if (ArgumentGuard.IsNullOrEmpty(jsonPost))
          {
            IsSuccess = EmbeddedDataReader.ReadInt32(6818) != 0;
            ErrorMessage = EmbeddedStringReader.ReadString(21440);
          }

          sByteJSONData = null;
        }
      }

      return jsonPost;
    }

    /// <summary>
    /// Método interno que consulta la API sin cuerpo de petición
    /// </summary>
    /// <returns>Respuesta de la API en texto</returns>
    public string GetResponseText()
    {
      var result = "";
      System.Net.HttpWebRequest oRequest = null;
      try
      {
        // Validation runs inside the try so that the finally block's empty-result rule also
        // applies when validation fails. In that case result stays "" and the generic error
        // message replaces the validation message.
        IsSuccess = ValidateSettings(EmbeddedDataReader.ReadInt32(6822) != 0);
        if ((IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(6826))
        {
          // No request body is written, so ContentLength is left unset.
          oRequest = (System.Net.HttpWebRequest)System.Net.WebRequest.Create(Url);

          oRequest.ContentType = EnumExtensions.GetDescription(this.ContentFormat) + EmbeddedStringReader.ReadString(20303);
          oRequest.UserAgent = EmbeddedStringReader.ReadString(20332);
          if (string.IsNullOrEmpty(AuthToken) ? EmbeddedDataReader.ReadInt32(6834) != 0 : AuthToken.Trim().Length > EmbeddedDataReader.ReadInt32(6830))
          {
            oRequest.Headers.Add(EmbeddedStringReader.ReadString(21352) + AuthToken);
          }

          if (string.IsNullOrEmpty(ApiKey) ? EmbeddedDataReader.ReadInt32(6842) != 0 : ApiKey.Trim().Length > EmbeddedDataReader.ReadInt32(6838))
          {
            oRequest.Headers.Add(EmbeddedStringReader.ReadString(21397) + ApiKey);
          }

          oRequest.Method = EmbeddedStringReader.ReadString(21544);
          result = ReadResponse((System.Net.HttpWebResponse)oRequest.GetResponse());
        }
      }
      catch (System.Net.WebException cWebException)
      {
        result = ReadWebException(cWebException);
      }
      finally
      {
        if (ArgumentGuard.IsNullOrEmpty(result))
        {
          IsSuccess = EmbeddedDataReader.ReadInt32(6846) != 0;
          ErrorMessage = EmbeddedStringReader.ReadString(21440);
        }

        oRequest = null;
      }

      return result;
    }

    /// <summary>
    /// Método interno que lee el contenido de la respuesta de la API
    /// </summary>
    /// <param name="response">Objeto HttpWebResponse de origen</param>
    /// <returns>Estring con información del Web Result</returns>
    private string ReadResponse(System.Net.HttpWebResponse response)
    {
      // The status code is recorded before the body is read, so LastStatusCode stays valid even if
      // reading the stream fails.
      IsSuccess = EmbeddedDataReader.ReadInt32(6850) != 0;
      ErrorMessage = "";
      var responseText = "";
      try
      {
        LastStatusCode = response.StatusCode;
        using (var reader = new System.IO.StreamReader(response.GetResponseStream()))
        {
          responseText = reader.ReadToEnd();
        }
      }
      catch (System.Net.WebException ex)
      {
        responseText = ReadWebException(ex);
      }

      return responseText;
    }

    /// <summary>
    /// Método interno que captura la descripción del WebException
    /// </summary>
    /// <param name="webException">Objeto WebException de origen</param>
    /// <returns>Estring con información del Web Result</returns>
    private string ReadWebException(System.Net.WebException webException)
    {
      IsSuccess = EmbeddedDataReader.ReadInt32(6854) != 0;
      ErrorMessage = "";
      var result = "";
      // Only for one WebException status does the exception carry a server Response. The cast
      // below assumes that this Response is an HttpWebResponse.
      if ((int)webException.Status == EmbeddedDataReader.ReadInt32(6858))
      {
        // LastStatusCode is updated from the error reply, so callers can still branch on codes
        // such as a status reply that was delivered through an exception.
        LastStatusCode = ((System.Net.HttpWebResponse)webException.Response).StatusCode;
        var errorResponse = (System.Net.HttpWebResponse)webException.Response;
        try
        {
          using (var reader = new System.IO.StreamReader(errorResponse.GetResponseStream()))
          {
            result = reader.ReadToEnd();
          }
        }
        catch (System.Net.WebException ex)
        {
          result = ReadWebException(webException);
          IsSuccess = EmbeddedDataReader.ReadInt32(6862) != 0;
          ErrorMessage = ErrorMessage + webException.Message + EmbeddedStringReader.ReadString(20771);
          ErrorMessage = ErrorMessage + EmbeddedStringReader.ReadString(20686) + ex.Message.ToString() + EmbeddedStringReader.ReadString(20771);
          ErrorMessage = ErrorMessage + EmbeddedStringReader.ReadString(20776) + ex.Status.ToString();
        }
      }
      else
      {
        // For every other status there is no reply body. result stays "", and the caller's finally
        // block then overwrites ErrorMessage with the generic text.
        IsSuccess = EmbeddedDataReader.ReadInt32(6866) != 0;
        // The message combines the exception text with its status name, separated by fixed pieces
        // read from embedded data.
        ErrorMessage = EmbeddedStringReader.ReadString(20686) + webException.Message.ToString() + EmbeddedStringReader.ReadString(20771);
        ErrorMessage = ErrorMessage + EmbeddedStringReader.ReadString(20776) + webException.Status.ToString();
      }

      return result;
    }

    /// <summary>
    /// Metodo interno que verifica de datos minimos para invocar la API
    /// </summary>
    /// <returns> Verdadero si los datos son correctos de otra forma Falso</returns>
    private bool ValidateSettings(bool validateQueryString = true)
    {
      IsSuccess = EmbeddedDataReader.ReadInt32(6870) != 0;
      ErrorMessage = "";
      try
      {
        // A Timeout equal to the sentinel value is replaced with a default, so callers that never
        // set Timeout still get a usable limit.
        if (Timeout == EmbeddedDataReader.ReadInt32(6874))
        {
          Timeout = EmbeddedDataReader.ReadInt32(6878);
        }

        // GET requests call this with a flag read from embedded data. When the flag is false, only
        // Url is required.
        if (validateQueryString)
        {
          // Url is checked before QueryString, so when both are missing only the Url message is
          // reported.
          if (string.IsNullOrEmpty(this.Url) ? EmbeddedDataReader.ReadInt32(6886) != 0 : this.Url.Length == EmbeddedDataReader.ReadInt32(6882))
          {
            IsSuccess = EmbeddedDataReader.ReadInt32(6890) != 0;
            ErrorMessage = EmbeddedStringReader.ReadString(19090);
          }
          else if (string.IsNullOrEmpty(QueryString) ? EmbeddedDataReader.ReadInt32(6898) != 0 : QueryString.Length == EmbeddedDataReader.ReadInt32(6894))
          {
            IsSuccess = EmbeddedDataReader.ReadInt32(6902) != 0;
            ErrorMessage = EmbeddedStringReader.ReadString(21551);
          }
        }
        else if (string.IsNullOrEmpty(this.Url) ? EmbeddedDataReader.ReadInt32(6910) != 0 : this.Url.Length == EmbeddedDataReader.ReadInt32(6906))
        {
          IsSuccess = EmbeddedDataReader.ReadInt32(6914) != 0;
          ErrorMessage = EmbeddedStringReader.ReadString(19090);
        }
      }
      catch (System.Exception ex)
      {
        // Any exception during validation is reported as a failed check with its message, rather
        // than being thrown.
        IsSuccess = EmbeddedDataReader.ReadInt32(6918) != 0;
        ErrorMessage = ex.Message.ToString();
      }

      return IsSuccess;
    }

    #region IDisposable Support

    public void Dispose()
    {
      Dispose2(EmbeddedDataReader.ReadInt32(6922) != 0);
      GC.SuppressFinalize(this);
    }

    protected void Dispose2(bool disposing)
    {
      // Disposal only sets the flag; no other state or resource is touched.
      _disposed = EmbeddedDataReader.ReadInt32(6930) != 0;
    }

    /// <summary>
    /// The finalizer follows the same path as Dispose and only changes the flag.
    /// </summary>
    ~LicenseHttpClient()
    {
      Dispose2(EmbeddedDataReader.ReadInt32(6934) != 0);
      GC.SuppressFinalize(this);
    }
    #endregion
  }
}
