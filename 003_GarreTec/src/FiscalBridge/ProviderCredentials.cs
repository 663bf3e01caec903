/*
 * Builds provider credentials from the positional string array in the electronic-invoicing
 * configuration, with one field per index. Entry 3 is split on ':' into branch name and branch
 * address. Entry 6 is split on ',' into three decimal tax amounts, each with its own fallback
 * value.
 */
using CydeTra;

namespace FiscalBridge
{
    internal class ProviderCredentials
    {
        public string UserName { get; set; }
        public string Password { get; set; }
        public string StrongIdName { get; set; }
        public string Sucursal { get; set; }
        public string SucursalAddress { get; set; }
        public string correo { get; set; }
        public string FactorOper { get; set; }
        public decimal MontoImpG { get; set; }
        public decimal MontoImpR { get; set; }
        public decimal MontoImpA { get; set; }
        public string TemplateName { get; set; }
        public string adicional1 { get; set; }
        public string adicional2 { get; set; }
        public string adicional3 { get; set; }
        public string adicional4 { get; set; }
        public string adicional5 { get; set; }
        public string adicional6 { get; set; }

        /// <summary>
        /// Requires Credenciales to hold at least 13 entries, indices 0 through 12; a shorter array
        /// throws IndexOutOfRangeException.
        /// </summary>
        public static ProviderCredentials FromConfig(cCydeTra oTF)
        {
            var Cred = oTF.oConfig.oFactElec.Credenciales;
            // For "Centro:Av. Principal" this gives Sucursal "Centro" and SucursalAddress "Av.
            // Principal"; with no colon the address becomes "".
            var sSuc = Cred[3].Split(':');
            // For "0.16,0.08" only two parts exist, so MontoImpA falls back to "0.31";
            // decimal.Parse uses the current culture's separators.
            var aImp = Cred[6].Split(',');
            var objFE = new ProviderCredentials()
            {
                UserName = Cred[0],
                Password = Cred[1],
                StrongIdName = Cred[2],
                Sucursal = sSuc.Length == 0 ? "" : sSuc[0],
                SucursalAddress = sSuc.Length > 1 ? sSuc[1] : "",
                correo = Cred[4],
                FactorOper = Cred[5],
                MontoImpG = decimal.Parse(aImp.Length != 0 ? aImp[0] : "0.16"),
                MontoImpR = decimal.Parse(aImp.Length > 1 ? aImp[1] : "0.08"),
                MontoImpA = decimal.Parse(aImp.Length > 2 ? aImp[2] : "0.31"),
                TemplateName = Cred[7],
                adicional1 = Cred[8],
                adicional2 = Cred[9],
                adicional3 = Cred[10],
                adicional4 = Cred[11],
                adicional5 = Cred[12]
            };
            return objFE;
        }
    }
}
