/*
 * Stores one name/value string pair, which Create can build in a single call.
 */
namespace GarreTec.TFVeImpD
{
    public class cInfoadicional
    {
        public string campo { get; set; }
        public string valor { get; set; }

        /// <summary>
        /// Copies both arguments unchanged; nulls pass straight through.
        /// </summary>
        public static cInfoadicional Create(string sCampo, string sValor)
        {
            return new cInfoadicional() { campo = sCampo, valor = sValor };
        }
    }
}
