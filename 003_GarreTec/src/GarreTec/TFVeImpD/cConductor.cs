/*
 * Holds five string properties with no validation; any property that is never assigned stays null.
 */
namespace GarreTec.TFVeImpD
{
    public class cConductor
    {
        public string nombreCompleto { get; set; }
        public string tipoIdentificacion { get; set; }
        public string numeroIdentificacion { get; set; }
        public string tipoLicencia { get; set; }
        public string infoContacto { get; set; }
    }
}
