using System;
using System.Net;
using System.IO;
using Newtonsoft.Json;
using TalteRex.TXT;

namespace TalteRex.Funciones
{
    public class Url
    {
        #region - Metodos para llamar a Urls -
        /// <summary>  
        /// Method to load a url and return its response text  
        /// </summary>  
        /// <param name="url">Source url endpint</param>  
        /// <returns>response text, empty on error</returns>
        public static string json(string url)
        {
            try
            {
                StreamReader sr = new StreamReader(WebRequest.Create(url).GetResponse().GetResponseStream());
                using (sr)
                {
                    return sr.ReadToEnd();
                }
            }
            catch (Exception ex)
            {
                string stMessageError = ex.Message;
                Txt oTxt = new Txt();
                oTxt.TXTLogJson("Error en metodo: : json " + stMessageError);

                return "";
            }

        }

        /// <summary>  
        /// Method to load a url and return it as a specific object
        /// </summary>  
        /// <param name="url">Source url endpint</param>  
        /// <returns>deserialized object, a new instance on error</returns>  
        public static T Objeto<T>(string url) where T : new()
        {
            try
            {
                // If json(url) failed and returned "", deserialization yields the type's default
                // (null for classes) rather than throwing, so new T() is not reached in that case.
                return JsonConvert.DeserializeObject<T>(json(url));
            }
            catch (Exception ex)
            {
                string stMessageError = ex.Message;
                Txt oTxt = new Txt();
                oTxt.TXTLogJson("Error en metodo: : Objeto " + stMessageError);

                return new T();
            }
        }
        #endregion 
    }
}
