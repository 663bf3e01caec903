using System.Collections.Generic;
using System.Linq;
using CydeTra;

namespace TelteVan.CyneNex
{
    /// <summary>
    /// Issuer data of the e-CF, read by position from the e-invoicing credentials (oFactElec.Credenciales):
    /// 0 user, 1 password (used by Envio), 2 RNC, 3 RazonSocial, 4 Direccion, 5 Sucursal, 6 Provincia, 7 Municipio,
    /// 8 phones separated by ',', 9 Correo, 10 Vencimiento: "type:expiry" pairs separated by ',' (e.g. "31:31-12-2025"),
    /// read by Datos.getFechaVencimientoSecuencia. The list needs at least 11 entries, or the indexer throws.
    /// </summary>
    public class RegConfig
    {
        public string RNC { get; set; }
        public string RazonSocial { get; set; }
        public string Direccion { get; set; }
        public string Sucursal { get; set; }
        public string Provincia { get; set; }
        public string Municipio { get; set; }
        public List<string> TablaTelefono { get; set; }
        public string Correo { get; set; }
        public string Vencimiento { get; set; }

        public static RegConfig getDocumentoFEACteValues(cCydeTra oTF)
        {
            List<string> Cred = oTF.oConfig.oFactElec.Credenciales;
            return new RegConfig
            {
                RNC = Cred[2],
                RazonSocial = Cred[3],
                Direccion = Cred[4],
                Sucursal = Cred[5],
                Provincia = Cred[6],
                Municipio = Cred[7],
                TablaTelefono = Cred[8].Split(',').Select(t => t.Trim()).Where(t => t.Length > 0).ToList(),
                Correo = Cred[9],
                Vencimiento = Cred[10]
            };
        }
    }
}
