using System;
using System.Collections.Generic;
using System.Linq;

namespace CydeTra
{
    /// <summary>
    /// Settings of one spooler station: country, fiscal maker or e-invoice provider, stations,
    /// printing options and data sources. 009's ConfigStore saves and loads it as JSON.
    /// </summary>
    public class cConfig
    {
        public bool Save { get; set; }
        public string BaseDatos { get; set; } = "";
        /// <summary>
        /// Country, maker/provider, branch, stations and port stay Nothing until settings are saved: the settings
        /// panel (FrmPanelConfiguracion) tests IsNothing on them to tell a first start.
        /// </summary>
        public string CodPais { get; set; }
        public string CodFabricante { get; set; }
        public string CodSucu { get; set; }
        /// <summary> Station codes (codmodel) this spooler serves. </summary>
        public List<string> CodEsta { get; set; }
        /// <summary>
        /// The station codes joined for the SQL text: "A" for one, "A','B" for several, so that
        /// '{CodEstaSQL}' quotes each code and deleteQuotes() leaves "A,B"; empty while there are none.
        /// </summary>
        public string CodEstaSQL => CodEsta == null ? "" : string.Join("','", CodEsta);
        public string Puerto { get; set; }
        public string Estacion { get; set; } = "";
        public string PrefijoPVenta { get; set; } = "";
        public List<string> lPrefijoFEL { get; set; } = new List<string>();
        public string idFiscal { get; set; } = "";
        public string sModel { get; set; } = "";
        public string Archivo { get; set; } = "";
        public string InfoAdd { get; set; } = "";
        public string ImpresoraWindows { get; set; } = "";
        public string AppInfo { get; set; } = "";
        public string DevMode { get; set; } = "";
        public int Decim { get; set; }
        public int MaxItSt { get; set; }
        public int NroCopias { get; set; }
        public int VersionAnnual { get; set; }
        public bool AjustarTransaccion { get; set; }
        public bool AnnualCloud { get; set; }
        public bool ClietesReten { get; set; }
        public bool CMDGen { get; set; }
        public bool Correl { get; set; }
        public bool DetenerEnvioTransPendientes { get; set; }
        public bool DocHoy { get; set; }
        public bool EstaSuper { get; set; }
        public bool EstaView { get; set; }
        public bool MontoVerdadero { get; set; }
        public bool MutiplicarFactor { get; set; }
        public bool NoNotificarError { get; set; }
        public bool NoVerificarEjecucionApp { get; set; }
        public bool ReImpTransaccion { get; set; }
        public bool Supervisar { get; set; }
        public bool UpFirm { get; set; }
        public bool UsarOtraFuenteDatos { get; set; }
        public List<cImprimir> LImp { get; set; } = new List<cImprimir>();
        public cFacturacionElectronica oFactElec { get; set; }
        /// <summary> Legacy JSON key of the e-invoice block; ConfigStore moves it into oFactElec. </summary>
        public cFacturacionElectronica FactElec { get; set; }
        public cOtraFuenteDatos oOtraFuenteDatos { get; set; }
        public cTopes topesIF { get; set; }
        public cMaxString MaxSt { get; set; }

        /// <summary>
        /// Looks up a value in InfoAdd, read as "key:value" pairs separated by ';', as cTransERP
        /// does: keys trimmed and compared ignoring case, split at the first ':'; empty when absent.
        /// </summary>
        public string getValueInfoAdd(string sClave) => InfoAdd.Split(';').Select(s => s.Split(new char[] { ':' }, 2)).FirstOrDefault(s => s.Length == 2 && s[0].Trim().Equals(sClave, StringComparison.OrdinalIgnoreCase))?[1].Trim() ?? string.Empty;
    }
}
