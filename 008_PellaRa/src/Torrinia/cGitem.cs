/*
 * Gathers seven string values and two nested objects, cGprecios in gPrecios and cGitbmsitem in
 * gITBMSItem, into one record. Like the other classes in this namespace, it has only properties
 * over private backing fields, with no constructor and no checks, so every member starts null. The
 * nested objects are not created for the caller. Code that reads gPrecios.dPrUnit or
 * gITBMSItem.dValITBMS must first assign those properties, or it gets a NullReferenceException.
 */
namespace PellaRa.Torrinia
{
    public class cGitem
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dSecItem;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dDescProd;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dCodProd;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dCantCodInt;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dCodCPBSabr;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dCodCPBScmp;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _cUnidadCPBS;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cGprecios _gPrecios;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private cGitbmsitem _gITBMSItem;
        /// <summary>
        /// dSecItem is a plain string. Nothing here assigns it, compares it with other items, or
        /// enforces ordering or uniqueness, so duplicates are accepted as set.
        /// </summary>
        public string dSecItem
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dSecItem;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dSecItem = value;
            }
        }
        public string dDescProd
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dDescProd;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dDescProd = value;
            }
        }
        public string dCodProd
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dCodProd;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dCodProd = value;
            }
        }
        /// <summary>
        /// dCantCodInt is text as well, and no numeric conversion or range check is applied to it
        /// here.
        /// </summary>
        public string dCantCodInt
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dCantCodInt;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dCantCodInt = value;
            }
        }
        /// <summary>
        /// dCodCPBSabr and dCodCPBScmp are independent strings. Setting one does not fill or check
        /// the other, and the same holds for cUnidadCPBS.
        /// </summary>
        public string dCodCPBSabr
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dCodCPBSabr;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dCodCPBSabr = value;
            }
        }
        public string dCodCPBScmp
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dCodCPBScmp;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dCodCPBScmp = value;
            }
        }
        public string cUnidadCPBS
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._cUnidadCPBS;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._cUnidadCPBS = value;
            }
        }
        /// <summary>
        /// This property stores a reference, not a copy. Two items given the same cGprecios
        /// instance share its values, so a change made through one is seen through the other.
        /// </summary>
        public cGprecios gPrecios
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._gPrecios;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._gPrecios = value;
            }
        }
        /// <summary>
        /// gITBMSItem follows the same reference rule as gPrecios. It is null on a new item and
        /// must be assigned before its members are read.
        /// </summary>
        public cGitbmsitem gITBMSItem
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._gITBMSItem;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._gITBMSItem = value;
            }
        }
    }
}
