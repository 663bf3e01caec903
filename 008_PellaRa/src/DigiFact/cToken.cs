/*
 * Holds a token string together with its expira_en and otorgado_a values, all stored as plain
 * strings.
 */
using System.Diagnostics;

using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cToken {
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _token;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _expiraEn;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _otorgadoA;
		
		public cToken() {
		}
		
		public string Token {
			get { return this._token; }
			set { this._token = value; }
		}
		
		/// <summary>
		/// The expiry is text, not a DateTime, so checking whether the token has expired requires
		/// parsing it first. Unlike Token, these property names are lowercase with underscores, and
		/// any name-based mapping depends on that spelling.
		/// </summary>
		public string expira_en {
			get { return this._expiraEn; }
			set { this._expiraEn = value; }
		}
		
		public string otorgado_a {
			get { return this._otorgadoA; }
			set { this._otorgadoA = value; }
		}
	}
}
