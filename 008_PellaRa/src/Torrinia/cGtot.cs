/*
 * Collects nine string values and two lists, one of cGformapago and one of cgDescBonif. The lists
 * are the only members here that hold several entries of a kind. No constructor creates them, so
 * gFormaPago and gDescBonif are null on a new instance, and calling Add before assigning a List
 * throws NullReferenceException. The string values are stored as given, and none is computed from
 * the lists or from one another.
 */
using System.Collections.Generic;

namespace PellaRa.Torrinia
{
    public class cGtot
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTotNeto;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTotITBMS;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTotGravado;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTotDesc;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dVTot;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dTotRec;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _iPzPag;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dNroItems;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string _dVTotItems;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private List<cGformapago> _gFormaPago;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private List<cgDescBonif> _gDescBonif;
        /// <summary>
        /// The totals dTotNeto, dTotITBMS, dTotGravado, dTotDesc and dVTot are independent strings.
        /// For example, setting dTotDesc does not change dVTot, and no sum over gDescBonif fills
        /// dTotDesc.
        /// </summary>
        public string dTotNeto
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTotNeto;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTotNeto = value;
            }
        }
        public string dTotITBMS
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTotITBMS;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTotITBMS = value;
            }
        }
        public string dTotGravado
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTotGravado;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTotGravado = value;
            }
        }
        public string dTotDesc
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTotDesc;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTotDesc = value;
            }
        }
        public string dVTot
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dVTot;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dVTot = value;
            }
        }
        /// <summary>
        /// dTotRec is stored as text with no relation to any other member checked here.
        /// </summary>
        public string dTotRec
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dTotRec;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dTotRec = value;
            }
        }
        /// <summary>
        /// iPzPag is a string, so no numeric parsing or range check applies to it.
        /// </summary>
        public string iPzPag
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._iPzPag;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._iPzPag = value;
            }
        }
        /// <summary>
        /// Nothing here counts entries to fill dNroItems. It holds whatever string the caller sets
        /// and is not updated when either list changes.
        /// </summary>
        public string dNroItems
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dNroItems;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dNroItems = value;
            }
        }
        /// <summary>
        /// dVTotItems is likewise a free string, and no total over items is computed in this class.
        /// </summary>
        public string dVTotItems
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._dVTotItems;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._dVTotItems = value;
            }
        }
        /// <summary>
        /// The setter stores the list reference itself, so the caller and this object share one
        /// List. Entries added later by either side appear in both, and assigning null empties the
        /// property again.
        /// </summary>
        public List<cGformapago> gFormaPago
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._gFormaPago;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._gFormaPago = value;
            }
        }
        /// <summary>
        /// gDescBonif follows the same sharing rule. List&lt;T&gt; accepts duplicate and null
        /// elements, and nothing here filters them, so such entries stay in place.
        /// </summary>
        public List<cgDescBonif> gDescBonif
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return this._gDescBonif;
            }
            [System.Diagnostics.DebuggerNonUserCode]
            set
            {
                this._gDescBonif = value;
            }
        }
    }
}
