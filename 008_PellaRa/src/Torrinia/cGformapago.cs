/*
 * Groups three string values with no constructor or checks, so each starts null. This type is the
 * element type of cGtot.gFormaPago, which lets one cGtot carry any number of these entries.
 */
namespace PellaRa.Torrinia
{
    public class cGformapago
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _iFormaPago;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dFormaPagoDesc;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dVlrCuota;
        public string iFormaPago
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._iFormaPago;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._iFormaPago = value;
            }
        }
        public string dFormaPagoDesc
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dFormaPagoDesc;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dFormaPagoDesc = value;
            }
        }
        /// <summary>
        /// dVlrCuota is kept as text and never parsed here. Any number format, such as the decimal
        /// separator or digit count, is whatever the caller wrote, and nothing compares it with
        /// other amounts.
        /// </summary>
        public string dVlrCuota
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dVlrCuota;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dVlrCuota = value;
            }
        }
    }
}
