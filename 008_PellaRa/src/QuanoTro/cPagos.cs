/*
 * cPagos holds a single cPago, not a list, with form code, total, term and description as strings.
 */
namespace PellaRa.QuanoTro
{
	public class cPagos
	{
		public cPagos()
		{
		}

		public cPago Pago { get; set; }
	}
	
	public class cPago
	{
		public cPago()
		{
		}

		public string CodigoFormaPago { get; set; }

		public string Total { get; set; }

		public string Plazo { get; set; }

		public string Descripcion { get; set; }

		

		
	}
}
