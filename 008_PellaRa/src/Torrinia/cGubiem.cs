/*
 * Holds four string values, dCodUbi, dCorreg, dDistr and dProv, with no constructor, logic or
 * checks, so each starts null and returns whatever was last set. cGubirec declares the same four
 * properties, but the two are separate types with no shared base class and no conversion. A
 * cGubiem therefore cannot be assigned to cGDatrec.gUbiRec, and moving values between the two
 * means copying each property by hand.
 */
namespace PellaRa.Torrinia
{
    public class cGubiem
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
        /// dCodUbi is not checked against dCorreg, dDistr or dProv. The four can be set to values
        /// that do not match, and none is derived from the others.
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
        /// dProv, like the other three values, accepts null or an empty string without complaint.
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
