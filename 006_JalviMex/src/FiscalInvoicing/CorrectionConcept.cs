/*
 * Wraps a single correction concept code string, with no validation applied.
 */
namespace FiscalInvoicing
{
    internal class CorrectionConcept
    {
        public string correction_concept_code { get; set; }
    }
}
