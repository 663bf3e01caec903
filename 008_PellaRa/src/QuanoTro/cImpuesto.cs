/*
 * One tax line where code, rate, base and amount are strings, so nothing is computed here.
 */
namespace PellaRa.QuanoTro
{
    public class cImpuesto
    {
        public string CodigoImpuesto { get; set; }

        public string CodigoPorcentaje { get; set; }

        public string Porcentaje { get; set; }

        public string BaseImponible { get; set; }

        public string Valor { get; set; }
    }
}
