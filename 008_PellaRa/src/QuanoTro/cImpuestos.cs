/*
 * Wraps a single tax entry rather than a list of them.
 */
namespace PellaRa.QuanoTro
{
    public class cImpuestos
    {
        public cImpuesto Impuesto {  get; set; }
    }
}
