/*
 * Holds three unvalidated string properties, each null until assigned.
 */
namespace GarreTec.TFVeImpD
{
    public class cVehiculo
    {
        public string tipoVehiculo { get; set; }
        public string numeroTransporte { get; set; }
        public string numeroPlaca { get; set; }        
    }
}
