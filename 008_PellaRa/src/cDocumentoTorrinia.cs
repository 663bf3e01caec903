namespace PellaRa
{
    /// <summary>
    /// The document CAT.get builds for Torrinia: access data, signing configuration and the
    /// electronic invoice itself; sent as JSON in the PARAMETRO_JSON form field.
    /// </summary>
    public class cDocumentoTorrinia
    {
        public Torrinia.cPAC PAC { get; set; }
        public Torrinia.cConf conf { get; set; }
        public Torrinia.cRfe rFE { get; set; }
    }
}
