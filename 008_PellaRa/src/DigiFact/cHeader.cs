/*
 * Carries a document's header values: a type string, an issue timestamp, an integer issue type, a
 * currency and a list of extra entries, all stored without validation.
 */
using System;
using System.Collections.Generic;

using System.Diagnostics;

using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cHeader {
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _docType;
		
		/// <summary>
		/// If never assigned, this DateTime holds DateTime.MinValue rather than null, so an unset
		/// issue time cannot be told apart from that date.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime _issuedDateTime;
		
		/// <summary>
		/// Defaults to 0 when never set.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int _additionalIssueType;
		
		/// <summary>
		/// Typed as object, so any value can be assigned, and readers must convert it before use.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private object _currency;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<cInfo> _additionalIssueDocInfo;
		
		public cHeader() {
		}
		
		public string DocType {
			get { return this._docType; }
			set { this._docType = value; }
		}
		
		public DateTime IssuedDateTime {
			get { return this._issuedDateTime; }
			set { this._issuedDateTime = value; }
		}
		
		public int AdditionalIssueType {
			get { return this._additionalIssueType; }
			set { this._additionalIssueType = value; }
		}
		
		public object Currency {
			get { return this._currency; }
			set { this._currency = value; }
		}
		
		public List<cInfo> AdditionalIssueDocInfo {
			get { return this._additionalIssueDocInfo; }
			set { this._additionalIssueDocInfo = value; }
		}
	}
}
