/*
 * Pairs one header with one document as one unit.
 */
namespace PellaRa.FacturaFacil
{
    public class cTransaccion
    {
        public cHeader header { get; set; }
        public cDocument document { get; set; }
    }
}
