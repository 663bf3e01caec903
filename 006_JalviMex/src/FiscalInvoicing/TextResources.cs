/*
 * Supplies a fixed document-lookup URL prefix to which a document key is appended.
 */
namespace FiscalInvoicing
{
    internal class TextResources
    {
        public static string GetText() => "https://catalogo-vpfe-hab.dian.gov.co/Document/FindDocument?documentKey=";
    }
}
