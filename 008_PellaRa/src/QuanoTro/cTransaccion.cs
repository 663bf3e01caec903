namespace PellaRa.QuanoTro
{
    /// <summary>
    /// The document sent to QuanoTro: its one request, built by cArmadoTransaccion.
    /// </summary>
    public class cTransaccion
    {
        public cRequerimiento Requerimiento { get; set; }
    }

    /// <summary>
    /// Reply of procesarComprobante and of the document and PDF queries.
    /// </summary>
    public class cRespProcesarComprobante
    {
        public string EstadoComprobante { get; set; }
        public string MensajeError { get; set; }
        public string ClaveAcceso { get; set; }
        public string XmlAutorizado { get; set; }
        public string IdComprobanteSAT { get; set; }
        public string CodigoTipoComprobante { get; set; }
        public string NumeroComprobante { get; set; }
        public string Archivo { get; set; }
    }

    /// <summary>
    /// Reply of the client lookup getCliPor3; dNombField is null when the client is not found.
    /// </summary>
    public class ccliporff
    {
        public string dNombField { get; set; }
        public string dDVField { get; set; }
        public string dTipoRecField { get; set; }
        public string iAfilFEField { get; set; }
        public System.Collections.Generic.List<cGresprocField> gResProcField { get; set; }
    }

    public class cGresprocField
    {
        public string dCodResField { get; set; }
        public string dMsgResField { get; set; }
    }

    /// <summary>
    /// One result code and message of the authority's rejection.
    /// </summary>
    public class cGresproc
    {
        public string dCodRes { get; set; }
        public string dMsgRes { get; set; }
    }

    /// <summary>
    /// Protocol data of the rejection; gResProc is one object or a list, so it stays untyped.
    /// </summary>
    public class cGinfprot
    {
        public object gResProc { get; set; }
    }

    /// <summary>
    /// Settings of the QuanoTro sender.
    /// </summary>
    public static class Settings
    {
        /// <summary>
        /// The key putTransaccion compares against (see PellaRa.Secur).
        /// </summary>
        public static string Accion() => Secur.sClave();
    }
}
