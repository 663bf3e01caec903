/*
 * Holds three string values, dPrUnit, dPrItem and dValTotItem, reached from cGitem through
 * gPrecios. None is derived from another, because the class does no multiplication or summing.
 * Each property returns exactly the string last set, or null if it was never set.
 */
namespace PellaRa.Torrinia
{
    public class cGprecios
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dPrUnit;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dPrItem;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dValTotItem;
        public string dPrUnit
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dPrUnit;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dPrUnit = value;
            }
        }
        public string dPrItem
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dPrItem;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dPrItem = value;
            }
        }
        /// <summary>
        /// dValTotItem is not computed from dPrUnit or dPrItem. A caller that changes either of
        /// those must also set this value itself if the values are to agree.
        /// </summary>
        public string dValTotItem
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dValTotItem;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dValTotItem = value;
            }
        }

    }
}
