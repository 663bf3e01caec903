namespace TelteVan.eCF
{
    /// <summary>
    /// Prefix letters of a Dominican comprobante number. An e-CF number is "E" + two-digit type + sequence
    /// (E310000000001), so removing ECF from its first three characters leaves the type ("31").
    /// </summary>
    public static class TipodeIdentificacion
    {
        public const string ECF = "E";
    }
}
