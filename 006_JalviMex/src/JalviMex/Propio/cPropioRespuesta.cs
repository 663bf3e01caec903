/*
 * Holds the result of sending an invoice: the parsed ResponseDian, the generated XML and URLs,
 * identifiers and days-left counters. Three computed properties read through ResponseDian with
 * null-conditional chains, so a missing envelope level yields false or a fallback value instead of
 * throwing.
 */
using CydeTra.Extensiones;

namespace JalviMex.Propio
{
    public class cPropioRespuesta
    {
        /// <summary>
        /// True when SendBillSyncResult.IsValid is true, or when its error text contains
        /// "MOT20-01-0008"; a null anywhere in the chain counts as false.
        /// </summary>
        public bool EsValida
        {
            get
            {
                bool? flag = ResponseDian?.Envelope?.Body?.SendBillSyncResponse?.SendBillSyncResult?.IsValid;
                return (flag.GetValueOrDefault() || (ResponseDian?.Envelope?.Body?.SendBillSyncResponse?.SendBillSyncResult?.IsValid).GetValueOrDefault()) || (ResponseDian?.Envelope?.Body?.SendBillSyncResponse?.SendBillSyncResult?.ErrorMessage?.Errores.Contains("MOT20-01-0008") ?? false);
            }
        }

        public string Message { get; set; }

        public bool SendEmailSuccess { get; set; }

        public bool SendEmailDateTime { get; set; }

        public cResponseDian ResponseDian { get; set; }

        public string Invoicexml { get; set; }

        public string Zipinvoicexml { get; set; }

        public string Unsignedinvoicexml { get; set; }

        public string Reqfe { get; set; }

        public string Rptafe { get; set; }

        public string Attacheddocument { get; set; }

        public string Urlinvoicexml { get; set; }

        public string Urlinvoicepdf { get; set; }

        public string Urlinvoiceattached { get; set; }

        public string Cufe { get; set; }

        public string Cude { get; set; }

        /// <summary>
        /// Returns Cufe when it is not null, even if it is empty; otherwise returns Cude, or an
        /// empty string when both are null.
        /// </summary>
        public string sCUFE
        {
            get
            {
                string result = Cufe;
                if (result == null)
                {
                    result = Cude ?? string.Empty;
                }

                return result;
            }
        }

        public string QRStr { get; set; }

        public int CertificateDaysLeft { get; set; }

        public int ResolutionDaysLeft { get; set; }

        public object errors { get; set; }

        /// <summary>
        /// Prefers the ResponseDian error text; otherwise uses errors converted to text and passed
        /// through stSinCaracteresEsp, and finally falls back to an empty string.
        /// </summary>
        public string Errores => ResponseDian?.Envelope?.Body?.SendBillSyncResponse?.SendBillSyncResult?.ErrorMessage?.Errores ?? errors?.ToString().stSinCaracteresEsp() ?? string.Empty;
    }
}
