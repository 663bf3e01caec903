namespace PellaRa
{
    /// <summary>
    /// Branch code and billing point resolved by Func.getSucursalYPuntoFacturacion.
    /// </summary>
    public class cSucursalFEL
    {
        public string Cod { get; set; }
        public string PuntoFacturacion { get; set; }
    }
}
