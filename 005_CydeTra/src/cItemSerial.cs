namespace CydeTra
{
    /// <summary>
    /// Here NroLinea is an int, while the item's is a short, and the two are compared after
    /// widening. The strings have no defaults and stay null until they are set.
    /// </summary>
    public class cItemSerial
    {
        /// <summary>
        /// FACTURA O NOTA DE CREDITO
        /// </summary>
        public string TipoFac { get; set; }

        /// <summary>
        /// NÚMERO DEL DOCUMENTO
        /// </summary>
        public string NumeroD { get; set; }

        /// <summary>
        /// NÚMERO DE LÍNEA
        /// </summary>
        public int NroLinea { get; set; }

        /// <summary>
        /// NÚMERO DE SERIE
        /// </summary>
        public string NroSerial { get; set; }

        /// <summary>
        /// CÓDIGO DEL ITEM
        /// </summary>
        public string CodItem { get; set; }

        /// <summary>
        /// CÓDIGO DE UBICACIÓN
        /// </summary>
        public string CodUbic { get; set; }
    }
}
