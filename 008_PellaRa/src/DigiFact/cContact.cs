/*
 * Models contact details as a contact holding a phone list and an email list, each of which wraps
 * a List<string>. The nesting gives two levels that can each be null, so readers must check both
 * the wrapper and its inner list before enumerating.
 */
using System.Collections.Generic;

using System.Diagnostics;

using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cContact {
		
		/// <summary>
		/// Hiding the backing field in the debugger leaves only the property visible, so each value
		/// appears once when the object is inspected.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cPhoneList _phoneList;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cEmailList _emailList;
		
		public cContact() {
		}
		
		public cPhoneList PhoneList {
			get { return this._phoneList; }
			set { this._phoneList = value; }
		}
		
		public cEmailList EmailList {
			get { return this._emailList; }
			set { this._emailList = value; }
		}
	}
	
	public class cPhoneList {
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<string> _phone;
		
		public cPhoneList() {
		}
		
		public List<string> Phone {
			get { return this._phone; }
			set { this._phone = value; }
		}
	}

	public class cEmailList {
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<string> _email;
		
		public cEmailList() {
		}
		
		public List<string> Email {
			get { return this._email; }
			set { this._email = value; }
		}
	}
}
