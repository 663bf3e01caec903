/*
 * Holds the fields of a response record as twenty-four string properties, each backed by a private
 * field hidden from the debugger. Amounts, dates, counts and states are all kept as raw text with
 * no parsing or checks. Any arithmetic or comparison therefore needs conversion by the caller, and
 * a missing value stays null rather than zero.
 */
using System.Diagnostics;

using System.Xml.Serialization;

namespace PellaRa.DigiFact {
	public class cRESPONSE {
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _nitEmisor;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _tipoDte;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _guid;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _cufe;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _serie;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _numero;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _estatus;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _fechaDeEmision;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _fechaDeCertificacion;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _nitComprador;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _nombreComprador;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _subtotalSinDescuento;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _descuento;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _subtotalConDescuento;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _iva;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _total;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _items;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _dte;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _estadoDgi;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _estadoAnulacion;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _referenciaInterna;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _responseData1;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _responseData2;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _responseData3;
		
		/// <summary>
		/// The public parameterless constructor leaves every field null. Serializers that require
		/// such a constructor, for example XmlSerializer, can create instances through it.
		/// </summary>
		public cRESPONSE() {
		}
		
		/// <summary>
		/// Property names use upper case with underscores, while the backing fields use camel case.
		/// Any name-based mapping sees only the property names, so renaming a property changes the
		/// key it binds to.
		/// </summary>
		public string NIT_EMISOR {
			get { return this._nitEmisor; }
			set { this._nitEmisor = value; }
		}
		
		public string TIPO_DTE {
			get { return this._tipoDte; }
			set { this._tipoDte = value; }
		}
		
		/// <summary>
		/// GUID is a plain string here, not System.Guid, so its format is never checked.
		/// </summary>
		public string GUID {
			get { return this._guid; }
			set { this._guid = value; }
		}
		
		public string CUFE {
			get { return this._cufe; }
			set { this._cufe = value; }
		}
		
		public string SERIE {
			get { return this._serie; }
			set { this._serie = value; }
		}
		
		public string NUMERO {
			get { return this._numero; }
			set { this._numero = value; }
		}
		
		public string ESTATUS {
			get { return this._estatus; }
			set { this._estatus = value; }
		}
		
		/// <summary>
		/// Both dates are stored as text in whatever format was assigned, so converting them needs
		/// a parse with the matching format.
		/// </summary>
		public string FECHA_DE_EMISION {
			get { return this._fechaDeEmision; }
			set { this._fechaDeEmision = value; }
		}
		
		public string FECHA_DE_CERTIFICACION {
			get { return this._fechaDeCertificacion; }
			set { this._fechaDeCertificacion = value; }
		}
		
		public string NIT_COMPRADOR {
			get { return this._nitComprador; }
			set { this._nitComprador = value; }
		}
		
		public string NOMBRE_COMPRADOR {
			get { return this._nombreComprador; }
			set { this._nombreComprador = value; }
		}
		
		/// <summary>
		/// The subtotal, discount and total values are independent strings, and nothing in this
		/// class checks that they agree with one another.
		/// </summary>
		public string SUBTOTAL_SIN_DESCUENTO {
			get { return this._subtotalSinDescuento; }
			set { this._subtotalSinDescuento = value; }
		}
		
		public string DESCUENTO {
			get { return this._descuento; }
			set { this._descuento = value; }
		}
		
		public string SUBTOTAL_CON_DESCUENTO {
			get { return this._subtotalConDescuento; }
			set { this._subtotalConDescuento = value; }
		}
		
		public string IVA {
			get { return this._iva; }
			set { this._iva = value; }
		}
		
		public string TOTAL {
			get { return this._total; }
			set { this._total = value; }
		}
		
		/// <summary>
		/// ITEMS is a single string, not a collection, so whatever it carries is kept as one text
		/// value.
		/// </summary>
		public string ITEMS {
			get { return this._items; }
			set { this._items = value; }
		}
		
		public string DTE {
			get { return this._dte; }
			set { this._dte = value; }
		}
		
		public string ESTADO_DGI {
			get { return this._estadoDgi; }
			set { this._estadoDgi = value; }
		}
		
		public string ESTADO_ANULACION {
			get { return this._estadoAnulacion; }
			set { this._estadoAnulacion = value; }
		}
		
		public string ReferenciaInterna {
			get { return this._referenciaInterna; }
			set { this._referenciaInterna = value; }
		}
		
		/// <summary>
		/// The three ResponseData properties are general-purpose string holders that nothing in
		/// this class interprets.
		/// </summary>
		public string ResponseData1 {
			get { return this._responseData1; }
			set { this._responseData1 = value; }
		}
		
		public string ResponseData2 {
			get { return this._responseData2; }
			set { this._responseData2 = value; }
		}
		
		public string ResponseData3 {
			get { return this._responseData3; }
			set { this._responseData3 = value; }
		}
	}
}
