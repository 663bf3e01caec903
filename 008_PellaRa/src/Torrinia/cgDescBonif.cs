/*
 * Pairs two strings, dDetalDesc and dValDesc, and is the element type of cGtot.gDescBonif, so one
 * cGtot can hold any number of these, none included. The type name starts with a lowercase g,
 * unlike its neighbours, and because C# names are case-sensitive, every reference must spell it
 * cgDescBonif exactly.
 */
namespace PellaRa.Torrinia
{
    public class cgDescBonif
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dDetalDesc;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dValDesc;
        public string dDetalDesc
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dDetalDesc;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dDetalDesc = value;
            }
        }
        /// <summary>
        /// dValDesc is text and is never added into cGtot.dTotDesc or any other total here.
        /// </summary>
        public string dValDesc
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dValDesc;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dValDesc = value;
            }
        }
    }
}
