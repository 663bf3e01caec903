/*
 * Keeps five decimal totals as separate get/set properties over debugger-hidden fields. No
 * property computes from another, so setting one never updates the rest. A new instance starts
 * with every total at 0m.
 */
namespace JalviMex.Propio
{
    public class cLegalMonetaryTotals
    {
        
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _line_extension_amount;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _tax_exclusive_amount;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _tax_inclusive_amount;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _allowance_total_amount;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _payable_amount;
        
        public cLegalMonetaryTotals()
        {
        }
        
        /// <summary>
        /// Consistency is left to the caller. For example, after setting line_extension_amount to
        /// 100m and tax_inclusive_amount to 119m, payable_amount still reads 0m until it is set
        /// itself.
        /// </summary>
        public decimal line_extension_amount
        {
            get
            {
                return this._line_extension_amount;
            }
            set
            {
                this._line_extension_amount = value;
            }
        }
        
        public decimal tax_exclusive_amount
        {
            get
            {
                return this._tax_exclusive_amount;
            }
            set
            {
                this._tax_exclusive_amount = value;
            }
        }
        
        public decimal tax_inclusive_amount
        {
            get
            {
                return this._tax_inclusive_amount;
            }
            set
            {
                this._tax_inclusive_amount = value;
            }
        }
        
        /// <summary>
        /// No sign or range check applies here, so a negative allowance total is stored as given.
        /// </summary>
        public decimal allowance_total_amount
        {
            get
            {
                return this._allowance_total_amount;
            }
            set
            {
                this._allowance_total_amount = value;
            }
        }
        
        /// <summary>
        /// decimal keeps these sums exact in base 10, so 33.33m + 33.33m + 33.34m is exactly
        /// 100.00m.
        /// </summary>
        public decimal payable_amount
        {
            get
            {
                return this._payable_amount;
            }
            set
            {
                this._payable_amount = value;
            }
        }
    }
}
