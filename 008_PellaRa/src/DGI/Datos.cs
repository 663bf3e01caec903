namespace PellaRa.DGI
{
    /// <summary>
    /// Tables of the Panamanian tax authority (DGI) used when building documents.
    /// </summary>
    public static class Datos
    {
        /// <summary>
        /// DGI unit-of-measure code for an ERP unit: the usual unit spellings map to "und",
        /// kilograms, pounds, litres, metres and boxes to their DGI code; anything else is "und".
        /// </summary>
        public static string getUnidadesDGI(string sUnidad)
        {
            switch ((sUnidad ?? "").Trim().ToUpper())
            {
                case "KG": case "KGS": case "KILO": case "KILOS": return "kg";
                case "LB": case "LBS": case "LIBRA": case "LIBRAS": return "lb";
                case "LT": case "LTS": case "L": case "LITRO": case "LITROS": return "l";
                case "M": case "MT": case "MTS": case "METRO": case "METROS": return "m";
                case "CJ": case "CAJA": case "CAJAS": return "caja";
                default: return "und";
            }
        }
    }
}
