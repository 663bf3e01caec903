/*
 * Pairs one cResult with a hasErrors flag for a reply.
 */
namespace GarreTec.Solrilin
{
    public class cRespPDF
    {
        public cResult result { get; set; }
        public bool hasErrors { get; set; }
    }
}
