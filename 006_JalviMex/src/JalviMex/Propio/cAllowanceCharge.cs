/*
 * Stores one entry made of an int id, a bool flag, a reason string and two decimal amounts, as
 * plain get/set properties with no logic. A new instance holds its type defaults (0, false, null,
 * 0m), and each property hands its field back or overwrites it exactly as given.
 */
namespace JalviMex.Propio
{
    public class cAllowanceCharge
    {
        
        /// <summary>
        /// Every backing field carries DebuggerBrowsable Never, so the debugger lists each value
        /// once, under its property, rather than twice.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int _discount_id;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool _charge_indicator;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _allowance_charge_reason;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _amount;

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal _base_amount;
        
        public cAllowanceCharge()
        {
        }
        
        public int discount_id
        {
            get
            {
                return this._discount_id;
            }
            set
            {
                this._discount_id = value;
            }
        }
        
        /// <summary>
        /// No check ties this flag to the sign or size of amount, and an instance never assigned
        /// reads false.
        /// </summary>
        public bool charge_indicator
        {
            get
            {
                return this._charge_indicator;
            }
            set
            {
                this._charge_indicator = value;
            }
        }
        
        public string allowance_charge_reason
        {
            get
            {
                return this._allowance_charge_reason;
            }
            set
            {
                this._allowance_charge_reason = value;
            }
        }
        
        /// <summary>
        /// decimal keeps base-10 money values exact: 0.10m + 0.20m gives exactly 0.30m, where
        /// double would not.
        /// </summary>
        public decimal amount
        {
            get
            {
                return this._amount;
            }
            set
            {
                this._amount = value;
            }
        }
        
        /// <summary>
        /// Nothing derives amount from base_amount or compares them. Both hold whatever was last
        /// set, including negatives or zero.
        /// </summary>
        public decimal base_amount
        {
            get
            {
                return this._base_amount;
            }
            set
            {
                this._base_amount = value;
            }
        }
    }
}
