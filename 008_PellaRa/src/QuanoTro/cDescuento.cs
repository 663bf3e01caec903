/*
 * Holds one discount's description and total, both stored as strings.
 */
namespace PellaRa.QuanoTro
{
    public class cDescuento
    {
        public string Descripcion { get; set; }

        public string Total { get; set; }
    }
}
