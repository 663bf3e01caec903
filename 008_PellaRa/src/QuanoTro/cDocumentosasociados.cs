/*
 * Holds a single associated-document entry; the property is not a collection.
 */
namespace PellaRa.QuanoTro
{
    public class cDocumentosasociados
    {
        public cDocumento Documento {  get; set; }
    }
}
