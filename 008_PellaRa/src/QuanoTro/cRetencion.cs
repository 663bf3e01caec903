/*
 * Single withholding entry made of a code and its value, both as strings.
 */
namespace PellaRa.QuanoTro
{
    public class cRetencion
    {
        public string Codigo { get; set; }

        public string Valor { get; set; }
    }
}
