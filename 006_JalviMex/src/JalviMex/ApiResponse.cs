using System;
using Newtonsoft.Json;

namespace JalviMex
{
    /// <summary>
    /// Status and body of one REST call, as the senders keep them: StatusCode holds the
    /// HttpStatusCode name ("OK", "Created", "BadRequest"), or a fixed text when the call threw.
    /// </summary>
    public class ApiResponse
    {
        public string StatusCode { get; set; }
        public string Content { get; set; }
        public string StatusDescription { get; set; }

        /// <summary>
        /// Reads Content as JSON; a body that is not JSON of that shape gives null.
        /// </summary>
        public T Deserialize<T>() where T : class
        {
            try
            {
                return JsonConvert.DeserializeObject<T>(Content ?? "");
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Reads Content with RestSharp's JSON deserializer (names matched without regard to case
        /// or underscores); a body that is not JSON, such as an exception text, throws.
        /// </summary>
        public T ContentParseRest<T>()
        {
            return new RestSharp.Serialization.Json.JsonSerializer().Deserialize<T>(new RestSharp.RestResponse { Content = Content });
        }
    }

    /// <summary>
    /// One code/description pair of the catalogues in Datos.
    /// </summary>
    public class cCodDescrip
    {
        public string Cod { get; set; }
        public string Descrip { get; set; }

        public cCodDescrip(string sCod, string sDescrip)
        {
            Cod = sCod;
            Descrip = sDescrip;
        }
    }
}
