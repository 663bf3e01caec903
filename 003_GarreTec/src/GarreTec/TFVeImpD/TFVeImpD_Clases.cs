namespace GarreTec.TFVeImpD
{
}
