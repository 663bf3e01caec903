/*
 * Wraps a single discount object; the property is not a collection.
 */
namespace PellaRa.QuanoTro
{
    public class cDescuentos
    {
        public cDescuento Descuento {  get; set; }
    }
}
