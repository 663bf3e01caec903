/*
 * Holds the same four string values as cGubiem and is the type of cGDatrec.gUbiRec. It has no
 * constructor or checks, so each property starts null and returns exactly what was last set.
 * Because it is a distinct type, a cGubiem instance cannot stand in for it, and values must be
 * copied property by property to move between them.
 */
namespace PellaRa.Torrinia
{
    public class cGubirec
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dCodUbi;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dCorreg;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dDistr;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dProv;
        /// <summary>
        /// dCodUbi is stored apart from dCorreg, dDistr and dProv. Setting it fills none of them,
        /// and no consistency between the four is enforced here.
        /// </summary>
        public string dCodUbi
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dCodUbi;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dCodUbi = value;
            }
        }
        public string dCorreg
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dCorreg;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dCorreg = value;
            }
        }

        public string dDistr
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dDistr;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dDistr = value;
            }
        }

        /// <summary>
        /// dProv accepts any string, null included, and is returned unchanged.
        /// </summary>
        public string dProv
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dProv;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dProv = value;
            }
        }
    }
}
