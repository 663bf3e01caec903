/*
 * Plain data holders for a customer record: cCliente keeps identification, contact and customer
 * type as strings and links to cUbicacion, which in turn holds a cDireccionsat with a location
 * code and province, canton and district names. There is no validation or behaviour.
 */
namespace PellaRa.QuanoTro
{
	public class cCliente
	{
		public cCliente()
		{
		}

		public string RazonSocial { get; set; }

		public string Direccion { get; set; }

		public string TipoIdentificacion { get; set; }

		public string NumeroIdentificacion { get; set; }

		/// <summary>
		/// Contribuyente = Juridico
		/// Consumidor = normal
		/// </summary>
		public string TipoCliente { get; set; }

		public string DigitoVerificador { get; set; }

		
		/// <summary>
		/// Stays null until a caller assigns it, because the empty constructor creates nothing, so
		/// code reading Ubicacion.DireccionSAT must check both levels.
		/// </summary>
		public cUbicacion Ubicacion { get; set; }

		public string email { get; set; }

		public string Telefono { get; set; }

		public string CodigoPais { get; set; }

		
	}

	public class cUbicacion
	{
		public cUbicacion()
		{
		}

		public cDireccionsat DireccionSAT { get; set; }

		
	}
	public class cDireccionsat
	{
		public cDireccionsat()
		{
		}

		public string CodigoUbicacion { get; set; }

		public string Provincia { get; set; }
		
		public string Canton { get; set; }
		
		public string Distrito { get; set; }
	}



}
