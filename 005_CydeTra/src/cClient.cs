/*
 * Holds one client's identity, address, contact and classification fields as settable properties.
 * It also keeps a free-form InfoAdd string of semicolon-separated "key:value" entries, which
 * getValueInfoAdd searches by key. DirecCompleta and lEmail are rebuilt from the current property
 * values on every read, so no state is cached between calls.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace CydeTra
{
    public class cClient
    {
        public string CodClie { get; set; }
        public string Descrip { get; set; }
        public string V { get; set; } = "";
        public int TipoID { get; set; }
        public string ID3 { get; set; }
        public int TipoID3 { get; set; }
        public int TipoCli { get; set; }
        public string DescripExt { get; set; }
        public string Clase { get; set; }
        public string Direc1 { get; set; }
        public string Direc2 { get; set; }
        public string Direc3 { get; set; }
        public string Email { get; set; }
        public string EmailFEL { get; set; }
        public string ZipCode { get; set; }
        public string Telef { get; set; }
        public string Fax { get; set; }
        public int EstadoCod { get; set; }
        public string EstadoDescrip { get; set; }
        public int CiudadCod { get; set; }
        public string CiudadDescrip { get; set; }
        public int MunicipioCod { get; set; }
        public string MunicipioDescrip { get; set; }
        public int DigitoVerificador { get; set; }
        public int EsMoneda { get; set; }
        public string Observa { get; set; }
        /// <summary>
        /// Defaults to empty so that getValueInfoAdd has a string to split when nothing was
        /// assigned.
        /// </summary>
        public string InfoAdd { get; set; } = "";

        /// <summary>
        /// Splits InfoAdd on ';' and each entry at its first ':' only, skipping entries without a
        /// colon. The first entry whose trimmed key matches ignoring case supplies its trimmed
        /// value. For example, InfoAdd "ruta : 12; zona:A:B" with "RUTA" gives "12", and with
        /// "zona" gives "A:B". An unmatched key gives an empty string.
        /// </summary>
        public string getValueInfoAdd(string sClave)
        {
            string ret = string.Empty;

            string[] lInfoAdd = InfoAdd.Split(';');

            var oInfo = lInfoAdd.Select(x => x.Split(new char[] { ':' }, 2)).FirstOrDefault(y => y.Length==2 && y[0].Trim().Equals(sClave, StringComparison.OrdinalIgnoreCase));

            if (oInfo != null && oInfo.Length >= 2)
                ret = oInfo[1].Trim();

            return ret;
        }


        public cClientInfoCol oInfoCol { get; set; }

        // Otros.
        public string DirecCompleta => (Direc1 + TotAPI.Sys.jEvConvert(47) + Direc2 + TotAPI.Sys.jEvConvert(47) + Direc3).Replace(TotAPI.Sys.jEvConvert(50), TotAPI.Sys.jEvConvert(47)).Trim();
        /// <summary>
        /// Treats null Email or EmailFEL as empty, joins both with a converted separator, rewrites
        /// another converted string to that separator, then splits on ';'. Empty entries are
        /// dropped, items are trimmed and duplicates are kept.
        /// </summary>
        public List<string> lEmail {
            get
            {
                string sEmailCompleto = ((Email??"").Trim() + TotAPI.Sys.jEvConvert(55) + (EmailFEL??"").Trim()).Replace(TotAPI.Sys.jEvConvert(58), TotAPI.Sys.jEvConvert(55));

                if (string.IsNullOrWhiteSpace(sEmailCompleto)) return new List<string>();

                return sEmailCompleto.Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(x => x.Trim()).ToList();
            }
        }
    }
}
