/*
 * Holds one branch's code, name, address and list of extra entries as a mutable data object with
 * no logic of its own. Every value starts null until a caller or a deserializer assigns it through
 * the matching property.
 */
using System.Collections.Generic;

using System.Diagnostics;
using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cBranchInfo {
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _code;
		
		/// <summary>
		/// Name is typed as object, so it accepts any value, and readers must cast or convert it.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private object _name;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cAddressInfo _addressInfo;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<cInfo> _additionalBranchInfo;
		
		public cBranchInfo() {
		}
		
		public string Code {
			get { return this._code; }
			set { this._code = value; }
		}
		
		public object Name {
			get { return this._name; }
			set { this._name = value; }
		}
		
		public cAddressInfo AddressInfo {
			get { return this._addressInfo; }
			set { this._addressInfo = value; }
		}
		
		/// <summary>
		/// Starts null; assign a list before calling Add on it.
		/// </summary>
		public List<cInfo> AdditionalBranchInfo {
			get { return this._additionalBranchInfo; }
			set { this._additionalBranchInfo = value; }
		}
	}
}
