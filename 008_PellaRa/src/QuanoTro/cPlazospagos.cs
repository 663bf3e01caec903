/*
 * cPlazospagos wraps a single cPlazospago instalment, whose due date is its only non-string field.
 */
namespace PellaRa.QuanoTro
{
	public class cPlazospagos
	{
		public cPlazospagos()
		{
		}

		public cPlazospago PlazosPago { get; set; }
	}
	
	public class cPlazospago
	{
		public cPlazospago()
		{
		}

		public string Secuencia { get; set; }

		/// <summary>
		/// A value type, so it reads as DateTime.MinValue rather than null when never set.
		/// </summary>
		public System.DateTime FechaVencimiento { get; set; }

		public string ValorCuota { get; set; }


		
	}
}
