/*
 * Describes a seller as a tax ID with its type and extra entries, a name, a contact and branch
 * info, combining cContact and cBranchInfo into one object graph. The constructor creates none of
 * the nested objects or the list. A caller filling a seller must assign each one before setting
 * values inside it, or a NullReferenceException follows.
 */
using System.Collections.Generic;

using System.Diagnostics;

using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cSeller {
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _taxID;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _taxIDType;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<cInfo> _taxIDAdditionalInfo;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _name;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cContact _contact;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cBranchInfo _branchInfo;
		
		public cSeller() {
		}
		
		public string TaxID {
			get { return this._taxID; }
			set { this._taxID = value; }
		}
		
		public string TaxIDType {
			get { return this._taxIDType; }
			set { this._taxIDType = value; }
		}
		
		/// <summary>
		/// Starts null; assign a list before calling Add on it.
		/// </summary>
		public List<cInfo> TaxIDAdditionalInfo {
			get { return this._taxIDAdditionalInfo; }
			set { this._taxIDAdditionalInfo = value; }
		}
		
		public string Name {
			get { return this._name; }
			set { this._name = value; }
		}
		
		public cContact Contact {
			get { return this._contact; }
			set { this._contact = value; }
		}
		
		public cBranchInfo BranchInfo {
			get { return this._branchInfo; }
			set { this._branchInfo = value; }
		}
	}
}
