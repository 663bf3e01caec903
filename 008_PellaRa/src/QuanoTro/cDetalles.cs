/*
 * Data holders for line items: cDetalles wraps a list of cDetalle, and each line links a product,
 * its Impuestos and a cInformacionAdicional list of id, description and value fields.
 * cDetalleExportacion stands apart with delivery, foreign-currency and port fields.
 */
using System.Collections.Generic;

namespace PellaRa.QuanoTro
{
	public class cDetalles
	{
		public cDetalles()
		{
		}

		/// <summary>
		/// Null after construction, so a list must be assigned before lines are added.
		/// </summary>
		public List<cDetalle> Detalle { get; set; }
	}
	
	public class cDetalle
	{
		public cDetalle()
		{
		}

		public string id { get; set; }

		/// <summary>
		/// Quantities and amounts are kept as strings, so any arithmetic needs parsing and
		/// formatting by the caller.
		/// </summary>
		public string Cantidad { get; set; }

		/// <summary>
		/// Total Descuento
		/// </summary>
		public string Descuento { get; set; }

		/// <summary>
		/// Total
		/// </summary>
		public string SubTotal { get; set; }

		public cProducto Producto { get; set; }

		public cImpuestos Impuestos { get; set; }

		public cInformacionAdicional InformacionAdicional { get; set; }
		
	}
	
	public class cProducto
	{
		public cProducto()
		{
		}

		public string Codigo { get; set; }
		
		public string Descripcion { get; set; }

		/// <summary>
		/// Unidad o Servicio
		/// </summary>
		public string UnidadMedida { get; set; }

		

		
		public string ValorUnitario { get; set; }

	}

	public class cInformacionAdicional
	{
		public cInformacionAdicional()
		{
		}

		public List<cCampo> Campo { get; set; }
	}

	public class cCampo
	{
		public cCampo()
		{
		}

		public string id { get; set; }

		public string Descripcion { get; set; }

		public string Valor { get; set; }
	}

	/// <summary>
	/// None of the classes in this file has a property of this type.
	/// </summary>
	public class cDetalleExportacion
	{
		public cDetalleExportacion()
		{
		}

		public string CondicionEntrega { get; set; }

		public string ValorMonedaExtranjera { get; set; }

		public string PuertoEmbarque { get; set; }
	}
}
