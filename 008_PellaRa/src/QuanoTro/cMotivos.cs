/*
 * Holds one reason object, the nested form that cDocumento refers to.
 */
namespace PellaRa.QuanoTro
{
    public class cMotivos
    {
        public cMotivo Motivo {  get; set; }
    }
}
