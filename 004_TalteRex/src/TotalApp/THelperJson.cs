using System;
using Newtonsoft.Json;

namespace TotalApp.Package
{
    public static class THelperJson
    {
        /// <summary>
        /// Converts oData to T through JSON. On failure it returns default(T), or rethrows when
        /// bThrow is true.
        /// </summary>
        public static T TDeserializeObjectOrDefault<T>(object oData, bool bThrow)
        {
            try
            {
                return JsonConvert.DeserializeObject<T>(JsonConvert.SerializeObject(oData));
            }
            catch (Exception)
            {
                if (bThrow) throw;
                return default(T);
            }
        }
    }
}
