/*
 * Pairs a reason's description with its value, both kept as text.
 */
namespace PellaRa.QuanoTro
{
    public class cMotivo
    {
        public string Descripcion { get; set; }

        public string Valor { get; set; }
    }
}
