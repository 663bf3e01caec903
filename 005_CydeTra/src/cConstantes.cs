namespace CydeTra
{
    /// <summary>
    /// Default location names that go with the fixed Panama location codes the callers set
    /// (EstadoCod 8 and CiudadCod 8008: Panamá; MunicipioCod 8008021: corregimiento 8-8-21).
    /// </summary>
    public static class cConstantes
    {
        public const string EstadoDescrip = "PANAMA";
        public const string MunicipioDescrip = "24 DE DICIEMBRE";
    }

    public static class cPais
    {
        /// <summary> The CodPais values of cConfig. </summary>
        public static class cPaiCodigo
        {
            public const string Venezuela = "VEN";
        }
    }

    /// <summary> The CodFabricante values of cConfig. </summary>
    public static class cFabricante
    {
        /// <summary> The traditional fiscal printer (TfhkaNet, maker code "TF"). </summary>
        public const string TradicionalGarnoVio = "TF";
    }

    /// <summary> Enumerations shared by the senders (006 imports it with using static). </summary>
    public static class dllEnumeradores
    {
    }
}

namespace CydeTra.Service
{
    public static class TaxType
    {
        /// <summary> TipoIVA of an exempt tax or line, as the adapters set it (0; rates are 1-3). </summary>
        public const int Exentas = 0;
    }
}
