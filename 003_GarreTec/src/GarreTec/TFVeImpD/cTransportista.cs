/*
 * Holds three string properties; none is validated, and any left unassigned stays null.
 */
namespace GarreTec.TFVeImpD
{
    public class cTransportista
    {
        public string razonSocial { get; set; }
        public string numeroIdentificacion { get; set; }
        public string domicilioFiscal { get; set; }
    }
}
