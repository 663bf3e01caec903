/*
 * Pairs two string values, dTasaITBMS and dValITBMS, reached from cGitem through gITBMSItem. No
 * arithmetic links the two: setting one never recalculates the other, and both start null.
 */
namespace PellaRa.Torrinia
{
    public class cGitbmsitem
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTasaITBMS;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dValITBMS;
        public string dTasaITBMS
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTasaITBMS;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTasaITBMS = value;
            }
        }
        public string dValITBMS
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dValITBMS;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dValITBMS = value;
            }
        }
    }
}
