/*
 * Groups three string values, dTipoRuc, dRuc and dDV, used by cGDatrec through gRucRec. No check
 * ties dDV to dRuc or limits dTipoRuc to a set of values. Each setter stores whatever string it is
 * given, null included.
 */
namespace PellaRa.Torrinia
{
    public class cGrucrec
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTipoRuc;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dRuc;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dDV;
        public string dTipoRuc
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTipoRuc;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTipoRuc = value;
            }
        }
        public string dRuc
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dRuc;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dRuc = value;
            }
        }
        public string dDV
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dDV;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dDV = value;
            }
        }
    }
}
