/*
 * Holds six values as one group: four plain strings, plus two nested objects, cGrucrec in gRucRec
 * and cGubirec in gUbiRec. There is no constructor and no logic, so a new instance starts with
 * every property null, and callers fill it through the setters, for example in an object
 * initializer. Nothing is checked, trimmed or formatted on the way in or out, so any value a
 * caller sets, null and empty strings included, is read back unchanged.
 */
namespace PellaRa.Torrinia
{
    public class cGDatrec
    {
        /// <summary>
        /// DebuggerBrowsable with Never hides each backing field from the debugger's variable
        /// windows, so only the public property shows there. DebuggerNonUserCode on every accessor
        /// lets the debugger step over the getter or setter when it is set to debug only user code.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _iTipoRec;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cGrucrec _gRucRec;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dNombRec;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dDirecRec;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cGubirec _gUbiRec;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _cPaisRec;

        /// <summary>
        /// This value is stored as a string. No parsing to a number and no check against a fixed
        /// set of codes happens here.
        /// </summary>
        public string iTipoRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._iTipoRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._iTipoRec = value;
            }
        }
        /// <summary>
        /// The getter returns the same cGrucrec reference that was set, so changes made through any
        /// other holder of that object show up here. It stays null until assigned, and reading
        /// gRucRec.dRuc before then throws NullReferenceException.
        /// </summary>
        public cGrucrec gRucRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._gRucRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._gRucRec = value;
            }
        }
        public string dNombRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dNombRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dNombRec = value;
            }
        }
        public string dDirecRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dDirecRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dDirecRec = value;
            }
        }
        /// <summary>
        /// This property follows the same reference and null rules as gRucRec. Its type is cGubirec
        /// and not cGubiem, even though both declare the same four properties.
        /// </summary>
        public cGubirec gUbiRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._gUbiRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._gUbiRec = value;
            }
        }
        public string cPaisRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._cPaisRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._cPaisRec = value;
            }
        }
    }
}
