/*
 * Runs the license operations of this partial class against a remote service: each method sets an
 * empty status through SetMessage, builds or fills a request, posts it with a LicenseHttpClient
 * carrying AccessToken to ServiceUrl plus an embedded path, and reports the outcome through
 * SetMessage. ValidateLicense and ActivateLicense store a returned license in licenceDto and then
 * write to the local database through execScriptDal. VerifyLicense only reports the server's
 * status, and RegisterStationDetails tests the connection before posting the station list.
 * Exceptions raised inside each try block become a fixed status message with the exception text
 * appended to the detail.
 */
using System;
using System.Collections.Generic;

using App.Extensions;
using GarnoVio.Web.TotalCoin.DTO;

namespace BraneNix
{
	public partial class TaLicense
	{
		/// <summary>
		/// Recibe de API Licencia y realiza la actualización en BD local
		/// </summary>
		/// <param name="Actualizar">Determina si actualiza registros si encuentra nuevos (Por defecto=false)</param>
		private void ValidateLicense(bool MarcarEstado, bool AlIniciar = false, bool Actualizar = false)
		{
			try
			{
				// An empty status is set first, so any message seen after the call comes from this
				// run.
				SetMessage(EmbeddedDataReader.ReadInt32(664), string.Empty, EmbeddedDataReader.ReadInt32(668) != 0, "");
				// FillLicensingData populates licenseRequest, which the logging and the post below
				// both read, so it must run before them; here it gets an empty string, while
				// ActivateLicense passes licenseKey2.
				FillLicensingData("");
				if (loggingEnabled)
				{
					Logger.Escribir(logSource, EmbeddedStringReader.ReadString(10568), EmbeddedDataReader.ReadInt32(672) != 0, "", EmbeddedStringReader.ReadString(124));
					// The request is serialized to JSON and compressed before it is logged, and
					// only when loggingEnabled is set.
					Logger.Escribir(logSource, EncryptExtensions.CompressString(JsonExtensions.ToJson(licenseRequest, EmbeddedStringReader.ReadString(6780)).ToString()), EmbeddedDataReader.ReadInt32(676) != 0, "", EmbeddedStringReader.ReadString(124));
				}
				using (LicenseHttpClient utilities = new LicenseHttpClient())
				{
					// The content format and ApiKey must be set on the client before PostObject
					// sends the request.
					utilities.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(680);
					utilities.ApiKey = AccessToken;
					if (loggingEnabled)
					{
						Logger.Escribir(logSource, EmbeddedStringReader.ReadString(10740), EmbeddedDataReader.ReadInt32(684) != 0, "", EmbeddedStringReader.ReadString(124));
					}
					// The wrapper returned here carries the server status in Info (Error code and
					// Mensaje) and the license in Data.
					DTO.TClassGeneric_DTO<DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TLicencia_DTO> Resultado = utilities.PostObject<DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TLicencia_DTO>(licenseRequest, ServiceUrl + EmbeddedStringReader.ReadString(10872), EmbeddedDataReader.ReadInt32(688) != 0, EmbeddedDataReader.ReadInt32(692) != 0);
					if (loggingEnabled)
					{
						Logger.Escribir(logSource, EmbeddedStringReader.ReadString(10969) + System.Convert.ToString(utilities.IsSuccess), EmbeddedDataReader.ReadInt32(696) != 0, "", EmbeddedStringReader.ReadString(124));
					}
					// The transport outcome is checked first: IsSuccess is turned into 1 or 0 and
					// compared with an embedded value. Only on a match is Resultado read;
					// otherwise the client's ErrorMessage becomes both the message and the detail.
					if ((utilities.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(700))
					{
						if (loggingEnabled)
						{
							Logger.Escribir(logSource, EmbeddedStringReader.ReadString(11012) + System.Convert.ToString(Resultado.Info.Error), EmbeddedDataReader.ReadInt32(704) != 0, "", EmbeddedStringReader.ReadString(124));
						}
						// A single embedded error code counts as acceptance; any other code takes
						// the else branch below.
						if (Resultado.Info.Error == EmbeddedDataReader.ReadInt32(708))
						{
							licenceDto = Resultado.Data;
							if (loggingEnabled)
							{
								Logger.Escribir(logSource, EmbeddedStringReader.ReadString(11053), EmbeddedDataReader.ReadInt32(712) != 0, "", EmbeddedStringReader.ReadString(124));
								Logger.Escribir(logSource, EncryptExtensions.CompressString(Resultado.Data.ToString()), EmbeddedDataReader.ReadInt32(716) != 0, "", EmbeddedStringReader.ReadString(124));
							}
							// The local write runs only after licenceDto has been replaced with
							// the data just received.
							int UpdLic = execScriptDal.ExecuteCommandCount(dbServer, dbName, dbUser, dbPassword, BuildDetailText("", null, null), EmbeddedDataReader.ReadInt32(720) != 0);
							// AlIniciar picks the startup path, which sets a fixed message and the
							// hasError flag. Otherwise Actualizar decides whether
							// ActualizarRegistrosLocales runs with the request's license type and
							// app id, or only a fixed message is set.
							if ((AlIniciar ? 1 : 0) == EmbeddedDataReader.ReadInt32(724))
							{
								SetMessage(EmbeddedDataReader.ReadInt32(728), EmbeddedStringReader.ReadString(11092), EmbeddedDataReader.ReadInt32(732) != 0, "");
								//Actualiza Bandera de Flujo de proceso
								hasError = EmbeddedDataReader.ReadInt32(736) != 0;
							}
							else { if (Actualizar) { ActualizarRegistrosLocales(licenseRequest.TipoDeLicencia, licenseRequest.IdApp, EmbeddedDataReader.ReadInt32(740) != 0); } else { SetMessage(EmbeddedDataReader.ReadInt32(744), EmbeddedStringReader.ReadString(11228), EmbeddedDataReader.ReadInt32(748) != 0, ""); } }
						}
						else
						{
							// The BuildPartnerText script runs for every non-accepted code, before
							// the code is classified further.
							int retorno = execScriptDal.ExecuteCommandCount(dbServer, dbName, dbUser, dbPassword, BuildPartnerText(), EmbeddedDataReader.ReadInt32(752) != 0);
							// Two specific codes get fixed embedded messages, and only the second
							// of them also sets hasError. Any other code passes the server's
							// Mensaje through as both the message and the detail.
							if (Resultado.Info.Error == EmbeddedDataReader.ReadInt32(756))
							{
								SetMessage(EmbeddedDataReader.ReadInt32(760), EmbeddedStringReader.ReadString(11269), EmbeddedDataReader.ReadInt32(764) != 0, "");
							}
							else
							{
								if (Resultado.Info.Error == EmbeddedDataReader.ReadInt32(768))
								{
									SetMessage(EmbeddedDataReader.ReadInt32(772), EmbeddedStringReader.ReadString(11405), EmbeddedDataReader.ReadInt32(776) != 0, EmbeddedStringReader.ReadString(11405));
									hasError = EmbeddedDataReader.ReadInt32(780) != 0;
								}
								else
								{
									SetMessage(EmbeddedDataReader.ReadInt32(784), Resultado.Info.Mensaje, EmbeddedDataReader.ReadInt32(788) != 0, Resultado.Info.Mensaje);
								}
							}
						}
					}
					else
					{
						SetMessage(EmbeddedDataReader.ReadInt32(792), utilities.ErrorMessage, EmbeddedDataReader.ReadInt32(796) != 0, utilities.ErrorMessage);
					}
					utilities.Dispose();
				}
			}
			catch (System.Exception ex)
			{
				// The same fixed message is used in every catch block of this class part, and the
				// exception text goes only into the detail argument.
				string msgErr = EmbeddedStringReader.ReadString(11448);
				if (loggingEnabled)
				{
					Logger.Escribir(logSource, EmbeddedStringReader.ReadString(11584) + ex.Message, EmbeddedDataReader.ReadInt32(800) != 0, "", EmbeddedStringReader.ReadString(124));
				}

				SetMessage(EmbeddedDataReader.ReadInt32(804), msgErr, EmbeddedDataReader.ReadInt32(808) != 0, msgErr + EmbeddedStringReader.ReadString(11615) + ex.Message);
			}
			finally { if (MarcarEstado) { hasError = EmbeddedDataReader.ReadInt32(812) != 0; } }
			// By this point the finally block has already overwritten hasError whenever
			// MarcarEstado is true, replacing any value the branches set. The closing log entry is
			// written on both the success and the failure path.
			if (loggingEnabled)
			{
				Logger.Escribir(logSource, EmbeddedStringReader.ReadString(11620), EmbeddedDataReader.ReadInt32(816) != 0, "", EmbeddedStringReader.ReadString(124));
			}
		}

		/// <summary>
		/// Sends the same request as ValidateLicense, but to a different endpoint, and expects only
		/// a status object. Nothing is stored in licenceDto or in the database.
		/// </summary>
		private void VerifyLicense()
		{
			try
			{
				SetMessage(EmbeddedDataReader.ReadInt32(820), "", EmbeddedDataReader.ReadInt32(824) != 0, "");
				FillLicensingData("");

				if (loggingEnabled)
				{
					Logger.Escribir(logSource, EmbeddedStringReader.ReadString(11747), EmbeddedDataReader.ReadInt32(828) != 0, "", EmbeddedStringReader.ReadString(124));
					Logger.Escribir(logSource, EncryptExtensions.CompressString(JsonExtensions.ToJson(licenseRequest, EmbeddedStringReader.ReadString(6780)).ToString()), EmbeddedDataReader.ReadInt32(832) != 0, "", EmbeddedStringReader.ReadString(124));
				}
				using (LicenseHttpClient utilities = new LicenseHttpClient())
				{
					utilities.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(836);
					utilities.ApiKey = AccessToken;

					DTO.TInfoEstatus_DTO EsOk =
						utilities.PostObject(licenseRequest, ServiceUrl + EmbeddedStringReader.ReadString(11877), EmbeddedDataReader.ReadInt32(840) != 0, EmbeddedDataReader.ReadInt32(844) != 0);

					// If the transport check matches, the server's own Error and Mensaje become
					// the status, so both acceptance and refusal are reported with the server's
					// values.
					if ((utilities.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(848))
					{
						SetMessage(EsOk.Error, EsOk.Mensaje, EmbeddedDataReader.ReadInt32(852) != 0, "");
					}
					else
					{
						// A transport failure reports the client's ErrorMessage as both the
						// message and the detail.
						SetMessage(EmbeddedDataReader.ReadInt32(856), utilities.ErrorMessage, EmbeddedDataReader.ReadInt32(860) != 0, utilities.ErrorMessage);
					}
					utilities.Dispose();
				}
			}
			catch (System.Exception ex)
			{
				if (loggingEnabled)
				{
					// The exception is logged before the status is set, while the other catch
					// blocks log after it or not at all.
					Logger.Escribir(logSource, EmbeddedStringReader.ReadString(11962) + ex.Message, EmbeddedDataReader.ReadInt32(864) != 0, "", EmbeddedStringReader.ReadString(124));
				}
				string msgErr = EmbeddedStringReader.ReadString(11448);

				SetMessage(EmbeddedDataReader.ReadInt32(868), msgErr, EmbeddedDataReader.ReadInt32(872) != 0, msgErr + EmbeddedStringReader.ReadString(11615) + ex.Message);
			}
		}

		/// <summary>
		/// Fills the request with licenseKey2, so that key is what gets submitted. Unlike
		/// ValidateLicense, this method writes no log entries.
		/// </summary>
		private void ActivateLicense()
		{
			try
			{
				SetMessage(EmbeddedDataReader.ReadInt32(876), string.Empty, EmbeddedDataReader.ReadInt32(880) != 0, "");
				FillLicensingData(licenseKey2);
				using (LicenseHttpClient utilities = new LicenseHttpClient())
				{
					utilities.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(884);
					utilities.ApiKey = AccessToken;

					DTO.TClassGeneric_DTO<DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TLicencia_DTO> Resultado = utilities.PostObject<DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TLicencia_DTO>(licenseRequest, ServiceUrl + EmbeddedStringReader.ReadString(11985), EmbeddedDataReader.ReadInt32(888) != 0, EmbeddedDataReader.ReadInt32(892) != 0);

					if ((utilities.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(896))
					{
						// On the accepted code the license is stored, written locally and
						// confirmed with a fixed message. Any other code passes the server's code
						// and message straight through, with an empty detail.
						if (Resultado.Info.Error == EmbeddedDataReader.ReadInt32(900))
						{
							licenceDto = Resultado.Data;
							execScriptDal.ExecuteCommandCount(dbServer, dbName, dbUser, dbPassword, BuildDetailText("", null, null), EmbeddedDataReader.ReadInt32(904) != 0);
							SetMessage(EmbeddedDataReader.ReadInt32(908), EmbeddedStringReader.ReadString(12050), EmbeddedDataReader.ReadInt32(912) != 0, "");
						}
						else
						{
							SetMessage(Resultado.Info.Error, Resultado.Info.Mensaje, EmbeddedDataReader.ReadInt32(916) != 0, "");
						}
					}
					else
					{
						SetMessage(EmbeddedDataReader.ReadInt32(920), utilities.ErrorMessage, EmbeddedDataReader.ReadInt32(924) != 0, utilities.ErrorMessage);
					}
					utilities.Dispose();
				}
			}
			catch (System.Exception ex)
			{
				string msgErr = EmbeddedStringReader.ReadString(11448);

				SetMessage(EmbeddedDataReader.ReadInt32(928), msgErr, EmbeddedDataReader.ReadInt32(932) != 0, msgErr + EmbeddedStringReader.ReadString(11615) + ex.Message);
			}
		}

		/// <summary>
		/// Actualiza las estaciones
		/// </summary>
		private void RegisterStationDetails(List<TStationDetail_DTO> Estaciones)
		{
			try
			{
				SetMessage(EmbeddedDataReader.ReadInt32(936), string.Empty, EmbeddedDataReader.ReadInt32(940) != 0, "");

				// TestConnection is checked before anything is built. If its result matches the
				// embedded value, DefaultMessage is reported and the method returns without
				// sending any request.
				if ((TestConnection(EmbeddedDataReader.ReadInt32(944) != 0) ? 1 : 0) == EmbeddedDataReader.ReadInt32(948))
				{
					SetMessage(EmbeddedDataReader.ReadInt32(952), DefaultMessage, EmbeddedDataReader.ReadInt32(956) != 0, DefaultMessage);
					return;
				}
				// The payload combines Licencia, the caller's station list as given, and appId.
				GarnoVio.Web.TotalCoin.DTO.TRegStationDetail_DTO Estacion = new GarnoVio.Web.TotalCoin.DTO.TRegStationDetail_DTO();
				Estacion.License = Licencia;
				Estacion.StationDetail = Estaciones;
				Estacion.IdApp = appId;
				using (LicenseHttpClient utilities = new LicenseHttpClient())
				{
					utilities.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(960);
					utilities.ApiKey = AccessToken;

					DTO.TInfoEstatus_DTO EsOk =
						utilities.PostObject(Estacion, ServiceUrl + EmbeddedStringReader.ReadString(12165), EmbeddedDataReader.ReadInt32(964) != 0, EmbeddedDataReader.ReadInt32(968) != 0);

					if ((utilities.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(972))
					{
						// One embedded code passes the server's status through unchanged. Every
						// other code is reported under an embedded code, with the server's Mensaje
						// as the detail.
						if (EsOk.Error == EmbeddedDataReader.ReadInt32(976)) { SetMessage(EsOk.Error, EsOk.Mensaje, EmbeddedDataReader.ReadInt32(980) != 0, ""); }
						else { SetMessage(EmbeddedDataReader.ReadInt32(984), EsOk.Mensaje, EmbeddedDataReader.ReadInt32(988) != 0, EsOk.Mensaje); }
					}
					else { SetMessage(EmbeddedDataReader.ReadInt32(992), utilities.ErrorMessage, EmbeddedDataReader.ReadInt32(996) != 0, utilities.ErrorMessage); }
					utilities.Dispose();
				}
			}
			catch (System.Exception ex)
			{
				// An exception while building or posting the payload produces the shared fixed
				// message, with ex.Message appended to the detail.
				string msgErr = EmbeddedStringReader.ReadString(11448);
				SetMessage(EmbeddedDataReader.ReadInt32(1000), msgErr, EmbeddedDataReader.ReadInt32(1004) != 0, msgErr + EmbeddedStringReader.ReadString(11615) + ex.Message);
			}
		}
	}
}
