namespace CydeTra
{
    /// <summary>
    /// One tax of a document (lTAXES) or of a line (lItemsTax, linked to the line by CodItem and
    /// NroLinea). TipoIVA 0 marks an exempt tax (Service.TaxType.Exentas); 1-3 the rates.
    /// </summary>
    public class cTax
    {
        public string CodSucu { get; set; } = "";
        public string TipoFac { get; set; } = "";
        public string NumeroD { get; set; } = "";
        public string CodItem { get; set; } = "";
        public int NroLinea { get; set; }
        public string CodTaxs { get; set; } = "";
        /// <summary> Amount of the tax. </summary>
        public decimal Monto { get; set; }
        public decimal MontoOri { get; set; }
        /// <summary> Rate of the tax. </summary>
        public decimal MtoTax { get; set; }
        public decimal MtoTasa { get; set; }
        /// <summary> Taxable base. </summary>
        public decimal TGravable { get; set; }
        public decimal TGravableOri { get; set; }
        public int EsReten { get; set; }
        public int EsPorct { get; set; }
        public int TipoIVA { get; set; }
        /// <summary> The rate, the base and the line under the names 009's tax queries select (getSATAXVTA, getSATAXITF). </summary>
        public decimal Porcentaje { get => MtoTax; set => MtoTax = value; }
        public decimal BaseImpo { get => TGravable; set => TGravable = value; }
        public int Renglon { get => NroLinea; set => NroLinea = value; }
    }
}
