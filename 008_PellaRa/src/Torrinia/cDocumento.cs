using System.Collections.Generic;

namespace PellaRa.Torrinia
{
    /// <summary>
    /// Provider access data: user, password and QR setting (credential slots 0 to 2).
    /// </summary>
    public class cPAC
    {
        public string usuario { get; set; }
        public string pass { get; set; }
        public string QR { get; set; }
    }

    /// <summary>
    /// Signing configuration: certificate password and the DGI licence.
    /// </summary>
    public class cConf
    {
        public string pass { get; set; }
        public string cer { get; set; }
    }

    /// <summary>
    /// The electronic invoice: form version, general data, items and totals.
    /// </summary>
    public class cRfe
    {
        public string dVerForm { get; set; }
        public cGdgen gDGen { get; set; }
        public List<cGitem> gItem { get; set; }
        public cGtot gTot { get; set; }
    }

    /// <summary>
    /// General data of the document, with issuer and receiver.
    /// </summary>
    public class cGdgen
    {
        public string iAmb { get; set; }
        public string iTpEmis { get; set; }
        public string iDoc { get; set; }
        public string dNroDF { get; set; }
        public string dPtoFacDF { get; set; }
        public int dSeg { get; set; }
        public string dFechaEm { get; set; }
        public string iNatOp { get; set; }
        public string iTipoOp { get; set; }
        public string iDest { get; set; }
        public string iFormCAFE { get; set; }
        public string iEntCAFE { get; set; }
        public string dEnvFE { get; set; }
        public string iProGen { get; set; }
        public string iTipoTranVenta { get; set; }
        public cGemis gEmis { get; set; }
        public cGDatrec gDatRec { get; set; }
    }

    /// <summary>
    /// Issuer data; phones and e-mails are lists.
    /// </summary>
    public class cGemis
    {
        public cGRUCemi gRucEmi { get; set; }
        public string dNombEm { get; set; }
        public string dSucEm { get; set; }
        public string dCoordEm { get; set; }
        public string dDirecEm { get; set; }
        public cGubiem gUbiEm { get; set; }
        public List<string> dTfnEm { get; set; }
        public List<string> dCorElectEmi { get; set; }
    }

    /// <summary>
    /// Issuer tax ID: type, number and check digit.
    /// </summary>
    public class cGRUCemi
    {
        public string dTipoRuc { get; set; }
        public string dRuc { get; set; }
        public string dDV { get; set; }
    }

    /// <summary>
    /// Constants of the Torrinia sender.
    /// </summary>
    public static class cConst
    {
        /// <summary>
        /// The key putTransaccion compares against (see PellaRa.Secur).
        /// </summary>
        public static readonly string SISTECK_TOKEN = Secur.sClave();

        /// <summary>
        /// A 200 reply as EnviarWS stores it: the HttpStatusCode name.
        /// </summary>
        public const string STATUS_CODE_200 = "OK";
    }
}
