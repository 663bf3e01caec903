/*
 * Serves as the root object that ties one document together: version and country code strings,
 * then a header, seller, buyer, item list, totals, payment list and additional document info. It
 * only holds references. Building a complete instance means creating each part, such as cHeader
 * and cSeller, and assigning it here, because the constructor creates none of them and every
 * member starts null.
 */
using System;
using System.Collections.Generic;

using System.Diagnostics;

using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cTransFEL {
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _version;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _countryCode;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cHeader _header;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cSeller _seller;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cBuyer _buyer;
		
		/// <summary>
		/// Items and Payments stay null until assigned, so an empty list and a missing list are
		/// different states to any code that checks for null.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<cItem> _items;
		
		/// <summary>
		/// Totals is a separate object and is not computed from Items, so whoever fills the
		/// document must keep the two consistent.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cTotals _totals;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private List<cPayment> _payments;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private cAdditionalDocumentInfo _additionalDocumentInfo;
		
		public cTransFEL() {
		}
		
		public string Version {
			get { return this._version; }
			set { this._version = value; }
		}
		
		public string CountryCode {
			get { return this._countryCode; }
			set { this._countryCode = value; }
		}
		
		public cHeader Header {
			get { return this._header; }
			set { this._header = value; }
		}
		
		public cSeller Seller {
			get { return this._seller; }
			set { this._seller = value; }
		}
		
		public cBuyer Buyer {
			get { return this._buyer; }
			set { this._buyer = value; }
		}
		
		public List<cItem> Items {
			get { return this._items; }
			set { this._items = value; }
		}
		
		public cTotals Totals {
			get { return this._totals; }
			set { this._totals = value; }
		}
		
		public List<cPayment> Payments {
			get { return this._payments; }
			set { this._payments = value; }
		}
		
		public cAdditionalDocumentInfo AdditionalDocumentInfo {
			get { return this._additionalDocumentInfo; }
			set { this._additionalDocumentInfo = value; }
		}
	}
}
