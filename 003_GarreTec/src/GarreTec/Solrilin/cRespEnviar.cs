/*
 * Reply model where EsError and StrongId are derived from its stored fields.
 */
using System.Collections.Generic;
using System.Linq;



namespace GarreTec.Solrilin
{
    public class cRespEnviar
    {
        public string Result { get; set; }
        public List<cErrors> Errors { get; set; }
        public List<string> Information { get; set; }
        public List<object> Success { get; set; }
        public bool HasErrors { get; set; }

        /// <summary>
        /// True when HasErrors is set and no Message contains that text. A null Errors list counts
        /// as no match.
        /// </summary>
        public bool EsError => HasErrors == true && Errors?.Any(n => n.Message.Contains("NEI, la factura ya existe")) != true;

        public string StrongId => Result;
    }
}
