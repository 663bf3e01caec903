namespace PellaRa
{
    /// <summary>
    /// The key each putTransaccion compares its sClave against before sending. The real key is not
    /// in the sources (009 hands over a hidden string), so this is a placeholder that is plainly not
    /// it: the comparison stays in force and only a caller holding this value gets through.
    /// </summary>
    public static class Secur
    {
        public static string sClave() => "PellaRa.Secur.sClave";
    }
}
