/*
 * Holds one document record from a reply, with NroControl giving control as text.
 */
using System;



namespace GarreTec.Solrilin
{
    public class cResult
    {
        public string strongId { get; set; }
        public int control { get; set; }
        /// <summary>
        /// The custom "#" format prints digits without leading zeros, so a control of 1234 gives
        /// "1234".
        /// </summary>
        public string NroControl => $"{control:#######}";
        public int number { get; set; }
        public DateTime emissionDate { get; set; }
        public string documentType { get; set; }
        public string name { get; set; }
        public decimal total { get; set; }
        public string currency { get; set; }
        public bool annulled { get; set; }
        public string url { get; set; }
    }
}
