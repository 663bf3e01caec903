/*
 * Registers station details and the app version with a remote license service, and builds and
 * decodes digit-string license keys. Each send method clears the current message and checks
 * connectivity first. It then puts a DTO carrying the license and appId to ServiceUrl plus a path,
 * and reports every outcome, including exceptions, through SetMessage rather than a return value.
 * The key builders combine license, company, database and date values into strings, then turn
 * fixed-size chunks of them into output digits through the lookup tables in MapDigitCode and
 * MapDigitCodeAlt. The PostLicense overloads store company fields, reset LicenseStatus and call
 * VerifyLicense only when ActivationState matches a stored constant.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BraneNix.DTO;
using GarnoVio.Web.TotalCoin.DTO;
using Newtonsoft.Json;
using App.Extensions;

namespace BraneNix
{
    public partial class TaLicense
    {
        #region Login And Stations

        /// <summary>
        /// Sends the station list with Licencia and appId as a PUT and returns nothing. The caller
        /// learns the result only from the message set through SetMessage, and any exception is
        /// caught and turned into a message.
        /// </summary>
        private void SendStationDetails(List<TStationDetail_DTO> lstStationDetailDTO)
        {
            try
            {
                #region Validaciones.

                // Clears any earlier message first, so after the call the message reflects only
                // this attempt.
                SetMessage(EmbeddedDataReader.ReadInt32(1008), String.Empty, EmbeddedDataReader.ReadInt32(1012) != 0, "");

                // The connectivity result is turned into 0 or 1 and compared with a stored
                // constant. On a match, DefaultMessage is reported and the method stops before any
                // HTTP work.
                if ((TestConnection(EmbeddedDataReader.ReadInt32(1016) != 0) ? 1 : 0) == EmbeddedDataReader.ReadInt32(1020))
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(1024), DefaultMessage, EmbeddedDataReader.ReadInt32(1028) != 0, DefaultMessage);
                    return;
                }
                #endregion

                // The payload pairs the full Licencia value with the caller's list, which is
                // passed in as given.
                GarnoVio.Web.TotalCoin.DTO.TRegStationDetail_DTO registrarStation = new GarnoVio.Web.TotalCoin.DTO.TRegStationDetail_DTO();
                registrarStation.License = this.Licencia;
                registrarStation.StationDetail = lstStationDetailDTO;
                registrarStation.IdApp = appId;
                using (LicenseHttpClient objRest = new LicenseHttpClient())
                {
                    // Content format and ApiKey are configured on the client before PutObject
                    // runs.
                    objRest.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(1032);
                    objRest.ApiKey = AccessToken;

                    // The target URL is ServiceUrl followed by an embedded path. The two boolean
                    // arguments come from stored constants.
                    TInfoEstatus_DTO wsRes = objRest.PutObject(registrarStation, ServiceUrl + EmbeddedStringReader.ReadString(12224), EmbeddedDataReader.ReadInt32(1036) != 0, EmbeddedDataReader.ReadInt32(1040) != 0);
                    // Transport success and service success are checked separately. When the
                    // request itself fails, objRest.ErrorMessage fills both the message and its
                    // detail, and wsRes is not read.
                    if ((objRest.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(1044))
                    {
                        // When the service error matches the stored code, the service's own code
                        // and text are passed through. Otherwise a fixed code is used, with the
                        // service text as both message and detail.
                        if (wsRes.Error == EmbeddedDataReader.ReadInt32(1048))
                            SetMessage(wsRes.Error, wsRes.Mensaje, EmbeddedDataReader.ReadInt32(1052) != 0, "");
                        else
                            SetMessage(EmbeddedDataReader.ReadInt32(1056), wsRes.Mensaje, EmbeddedDataReader.ReadInt32(1060) != 0, wsRes.Mensaje);
                    }
                    else
                        SetMessage(EmbeddedDataReader.ReadInt32(1064), objRest.ErrorMessage, EmbeddedDataReader.ReadInt32(1068) != 0, objRest.ErrorMessage);
                    // The using block disposes objRest again when it ends, so Dispose runs twice
                    // on this path.
                    objRest.Dispose();
                }
            }
            catch (Exception e)
            {
                // The same stored text serves as the user message, and again with e.Message
                // appended as the detail.
                String msj = EmbeddedStringReader.ReadString(11448);
                SetMessage(EmbeddedDataReader.ReadInt32(1072), msj, EmbeddedDataReader.ReadInt32(1076) != 0, msj + " " + e.Message);
            }
        }

        /// <summary>
        /// Follows the same steps as SendStationDetails, but sends licenseKey instead of Licencia,
        /// together with the version, to a different path.
        /// </summary>
        private void SendAppVersion(string version)
        {
            try
            {
                #region Validaciones.

                SetMessage(EmbeddedDataReader.ReadInt32(1080), String.Empty, EmbeddedDataReader.ReadInt32(1084) != 0, "");

                if ((TestConnection(EmbeddedDataReader.ReadInt32(1088) != 0) ? 1 : 0) == EmbeddedDataReader.ReadInt32(1092))
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(1096), DefaultMessage, EmbeddedDataReader.ReadInt32(1100) != 0, DefaultMessage);
                    return;
                }
                #endregion

                ObnoLiaVers_DTO registrarAppVers = new ObnoLiaVers_DTO();
                registrarAppVers.TaLicense = licenseKey;
                registrarAppVers.Vers = version;
                registrarAppVers.IdApp = appId;

                using (LicenseHttpClient objRest = new LicenseHttpClient())
                {
                    objRest.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(1104);
                    objRest.ApiKey = AccessToken;
                    TInfoEstatus_DTO wsRes = objRest.PutObject(registrarAppVers, ServiceUrl + EmbeddedStringReader.ReadString(12281), EmbeddedDataReader.ReadInt32(1108) != 0, EmbeddedDataReader.ReadInt32(1112) != 0);
                    if ((objRest.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(1116))
                    {
                        // The branch mapping is the reverse of SendStationDetails. A matching code
                        // reports a fixed code with "Salida Exitosa", and a non-matching one
                        // passes through the service's code and text.
                        if (wsRes.Error == EmbeddedDataReader.ReadInt32(1120))
                            SetMessage(EmbeddedDataReader.ReadInt32(1124), "Salida Exitosa", EmbeddedDataReader.ReadInt32(1128) != 0, "");
                        else
                            SetMessage(wsRes.Error, wsRes.Mensaje, EmbeddedDataReader.ReadInt32(1132) != 0, "");
                    }
                    else
                        SetMessage(EmbeddedDataReader.ReadInt32(1136), objRest.ErrorMessage, EmbeddedDataReader.ReadInt32(1140) != 0, objRest.ErrorMessage);
                    objRest.Dispose();
                }
            }
            catch (Exception e)
            {
                String msj = EmbeddedStringReader.ReadString(11448);
                SetMessage(EmbeddedDataReader.ReadInt32(1144), msj, EmbeddedDataReader.ReadInt32(1148) != 0, msj + " " + e.Message);
            }
        }
        #endregion

        #region Fecha en numero

        /// <summary>
        /// A lookup of twenty stored values. num2 picks one of two sets by comparing it with a
        /// constant, and num1 picks the entry within that set. Any num1 outside 0–9 leaves the
        /// default read from offset 1152. Values are read on every call, with no caching.
        /// </summary>
        private int MapDigitCode(int num1, int num2)
        {
            int intNumRetorna = EmbeddedDataReader.ReadInt32(1152);

            if (num2 == EmbeddedDataReader.ReadInt32(1156))
            {
                switch (num1)
                {
                    case 0:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1160);
                        break;
                    case 1:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1164);
                        break;
                    case 2:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1168);
                        break;
                    case 3:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1172);
                        break;
                    case 4:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1176);
                        break;
                    case 5:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1180);
                        break;
                    case 6:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1184);
                        break;
                    case 7:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1188);
                        break;
                    case 8:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1192);
                        break;
                    case 9:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1196);
                        break;
                }
            }
            else
            {
                switch (num1)
                {
                    case 0:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1200);
                        break;
                    case 1:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1204);
                        break;
                    case 2:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1208);
                        break;
                    case 3:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1212);
                        break;
                    case 4:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1216);
                        break;
                    case 5:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1220);
                        break;
                    case 6:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1224);
                        break;
                    case 7:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1228);
                        break;
                    case 8:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1232);
                        break;
                    case 9:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1236);
                        break;
                }
            }

            return intNumRetorna;
        }

        /// <summary>
        /// Has the same structure as MapDigitCode but reads a separate table at offsets 1240–1324,
        /// so the two functions can return different values for the same inputs.
        /// </summary>
        private int MapDigitCodeAlt(int num1, int num2)
        {
            int intNumRetorna = EmbeddedDataReader.ReadInt32(1240);

            if (num2 == EmbeddedDataReader.ReadInt32(1244))
            {
                switch (num1)
                {
                    case 0:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1248);
                        break;
                    case 1:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1252);
                        break;
                    case 2:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1256);
                        break;
                    case 3:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1260);
                        break;
                    case 4:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1264);
                        break;
                    case 5:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1268);
                        break;
                    case 6:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1272);
                        break;
                    case 7:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1276);
                        break;
                    case 8:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1280);
                        break;
                    case 9:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1284);
                        break;
                }
            }
            else
            {
                switch (num1)
                {
                    case 0:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1288);
                        break;
                    case 1:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1292);
                        break;
                    case 2:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1296);
                        break;
                    case 3:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1300);
                        break;
                    case 4:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1304);
                        break;
                    case 5:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1308);
                        break;
                    case 6:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1312);
                        break;
                    case 7:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1316);
                        break;
                    case 8:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1320);
                        break;
                    case 9:
                        intNumRetorna = EmbeddedDataReader.ReadInt32(1324);
                        break;
                }
            }

            return intNumRetorna;
        }
        #endregion

        #region Acceso a la información de la licencia

        /// <summary>
        /// Builds the key from Serial, Vers, CompanyId and dbName after trimming and uppercasing
        /// each, so differences in case or surrounding spaces yield the same key. A null value for
        /// any of them throws NullReferenceException at Trim.
        /// </summary>
        private string BuildLicenseKey(string Serial, string Vers)
        {
            String strIV = String.Empty;

            string[] listsParamentrosIV = { Serial.Trim().ToUpper(), EmbeddedStringReader.ReadString(12365), Vers.Trim().ToUpper(), EmbeddedStringReader.ReadString(12365), CompanyId.Trim().ToUpper(), EmbeddedStringReader.ReadString(12365), dbName.Trim().ToUpper() };
            // The four parts are joined with the same stored separator between each pair, so the
            // order of parts changes the hash.
            strIV = String.Concat(listsParamentrosIV);
            strIV = ValueParser.ComputeHashString(strIV);
            // The hash is padded to a stored length before slicing. Substring throws
            // ArgumentOutOfRangeException if the padded string is shorter than the start offset
            // plus the length.
            strIV = CommonExtensions.PadTo(strIV, EmbeddedStringReader.ReadString(12368), EmbeddedDataReader.ReadInt32(1360), EmbeddedDataReader.ReadInt32(1364) != 0);

            return strIV.Substring(EmbeddedDataReader.ReadInt32(1368), EmbeddedDataReader.ReadInt32(1372));
        }

        /// <param name="Licencia">Licencia a la que se desea calcular.</param>
        /// <param name="fechaTa">Número de la fecha.</param>
        /// <param name="fechaVenceLic">Fecha de vencimiento de la licencia.</param>
        /// <param name="Comercializadora">Comercializadora.</param>
        /// <param name="activoPorFecha">Contiene el valor del Activo por fecha.</param>
        /// <param name="clave">Clave.</param>
        /// <param name="idLicencia">Id de la licencia a la que se desea calcular.</param>
        /// <returns>String.</returns>
        private string BuildSignature(string Licencia, int fechaTa, DateTime fechaVenceLic, string Comercializadora, bool activoPorFecha, string clave, int idLicencia)
        {
            // The result starts with a slice of Licencia. Digits are then appended, chosen
            // alternately from two built strings: one from license and company data, one from
            // dates. Because the current time is an input, calls at different moments give
            // different results.
            String sKeyRetorna;
            String strCalculaCadenas;
            String strCalculaFechas;
            String SFechaParamenroLlave;
            String SFechaActual;
            String SFechaVenceLic;
            String SserialLeer;
            String IdSha512Json;
            String sIdLicencia;
            int midFecha;
            int midJson;
            int longitudTotal;

            // DateTime.Now is read twice. If the clock crosses a formatting boundary between the
            // reads, the two formatted values come from different instants.
            DateTime now = DateTime.Now;
            SFechaParamenroLlave = now.ToString(EmbeddedStringReader.ReadString(12371));
            now = DateTime.Now;
            SFechaActual = now.ToString(EmbeddedStringReader.ReadString(12392));
            SFechaVenceLic = fechaVenceLic.ToString(EmbeddedStringReader.ReadString(12392));
            // A Licencia shorter than these stored offsets makes Substring throw, and the
            // exception is not caught here.
            SserialLeer = Licencia.Substring(EmbeddedDataReader.ReadInt32(1376), EmbeddedDataReader.ReadInt32(1380));
            IdSha512Json = Licencia.Substring(EmbeddedDataReader.ReadInt32(1384));
            sIdLicencia = idLicencia.ToString(EmbeddedStringReader.ReadString(12409));

            // The first digit source joins the license tail, fechaTa, Comercializadora, a stored
            // string and clave, in that order.
            string[] listsParamentrosCalcularKey = { IdSha512Json, fechaTa.ToString(), Comercializadora.ToString(), EmbeddedStringReader.ReadString(1006), clave };
            strCalculaCadenas = String.Concat(listsParamentrosCalcularKey);

            // The second digit source holds the date strings and activoPorFecha as "1" or "0"
            // (Convert.ToInt32 maps true to 1). It ends with idLicencia formatted by a stored
            // pattern.
            string[] listsParamentrosFechas = { SFechaParamenroLlave, SFechaActual, SFechaVenceLic, Convert.ToInt32(activoPorFecha).ToString(), sIdLicencia };
            strCalculaFechas = String.Concat(listsParamentrosFechas);

            sKeyRetorna = SserialLeer;
            midJson = EmbeddedDataReader.ReadInt32(1436);
            midFecha = EmbeddedDataReader.ReadInt32(1440);
            // The loop bound depends on the combined length of both sources. The counter's start,
            // step and stop come from stored constants, and the counter's remainder decides which
            // source supplies the next chunk.
            longitudTotal = strCalculaCadenas.Length + strCalculaFechas.Length;
            for (int longitudCadenaKey = EmbeddedDataReader.ReadInt32(1444);
                (longitudCadenaKey > longitudTotal - EmbeddedDataReader.ReadInt32(1484) ? 1 : 0) == EmbeddedDataReader.ReadInt32(1488);
                longitudCadenaKey = longitudCadenaKey + EmbeddedDataReader.ReadInt32(1480))
            {
                //Balancea los digito a y b
                if (longitudCadenaKey % EmbeddedDataReader.ReadInt32(1448) == EmbeddedDataReader.ReadInt32(1452))
                {
                    // Each chunk is parsed with Convert.ToInt32, so a non-numeric chunk throws
                    // FormatException. A parsed value outside 0–9 yields MapDigitCode's default.
                    // midJson advances only in this branch, so each source is read in order
                    // independently of the other.
                    sKeyRetorna += MapDigitCode(Convert.ToInt32(strCalculaCadenas.Substring(midJson, EmbeddedDataReader.ReadInt32(1456))), EmbeddedDataReader.ReadInt32(1460)).ToString();
                    midJson = midJson + EmbeddedDataReader.ReadInt32(1464);
                }
                else
                {
                    // Same as the branch above, but reads from the date string with its own
                    // cursor, chunk width and num2 value. The cursor moving past the end makes
                    // Substring throw.
                    sKeyRetorna += MapDigitCode(Convert.ToInt32(strCalculaFechas.Substring(midFecha, EmbeddedDataReader.ReadInt32(1468))), EmbeddedDataReader.ReadInt32(1472)).ToString();
                    midFecha = midFecha + EmbeddedDataReader.ReadInt32(1476);
                }
            }
            return sKeyRetorna;
        }

        /// <summary>
        /// Keeps a leading slice of sKey unchanged, then walks the rest in fixed-width chunks. Each
        /// chunk goes through MapDigitCodeAlt, and the results are appended in order.
        /// </summary>
        private String DecodeLicenseCode(string sKey)
        {
            String cadenaJson;
            String key;
            cadenaJson = sKey.Substring(EmbeddedDataReader.ReadInt32(1492), EmbeddedDataReader.ReadInt32(1496));
            key = sKey.Substring(EmbeddedDataReader.ReadInt32(1500));
            for (int n = key.Length, i = EmbeddedDataReader.ReadInt32(1504); (i > n - EmbeddedDataReader.ReadInt32(1520) ? 1 : 0) == EmbeddedDataReader.ReadInt32(1524); i += EmbeddedDataReader.ReadInt32(1516))
            {
                // The chunk position modulo a stored constant is passed as num2, so the position
                // of a chunk, not only its digits, selects which half of the table applies.
                cadenaJson += MapDigitCodeAlt(Convert.ToInt32(key.Substring(i, EmbeddedDataReader.ReadInt32(1508))), i % EmbeddedDataReader.ReadInt32(1512)).ToString();
            }

            return cadenaJson;
        }
        #endregion

        #region public
        /// <summary>
        /// Envía la licencia con parámetro de licencia.
        /// </summary>
        /// <param name="codigoAliadoComercial">Código del aliado comercial de la licencia.</param>
        public void PostLicense(string codigoAliadoComercial)
        {
            // All work happens only when IsEnabled is set. Otherwise just a message is set and no
            // state changes.
            if (IsEnabled)
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1528), String.Empty, EmbeddedDataReader.ReadInt32(1532) != 0, "");
                SetCompanyName(codigoAliadoComercial);
                // Its result is not stored or awaited, so the lines below run as soon as this call
                // returns.
                postlLicenciaEnLicenceNumberAsync();
                // LicenseStatus is reset to a stored value before ActivationState is checked.
                // VerifyLicense runs only when ActivationState equals the stored constant.
                LicenseStatus = EmbeddedDataReader.ReadInt32(1536);
                if (ActivationState == EmbeddedDataReader.ReadInt32(1540))
                {
                    VerifyLicense();
                }
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1544), EmbeddedStringReader.ReadString(12420), EmbeddedDataReader.ReadInt32(1548) != 0, "");
            }
        }

        /// <summary>
        /// Envía la licencia sin parámetro de licencia.
        /// </summary>
        /// <param name="codigoAliadoComercial">Código del aliado comercial de la licencia.</param>
        public void PostLicense(string codigoAliadoComercial, string serial, string idEmpresa, string razonSocial)
        {
            // Unlike the one-argument overload, this one calls no posting method. It stores the
            // four values through their setters, resets LicenseStatus and may run VerifyLicense.
            if (IsEnabled)
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1552), String.Empty, EmbeddedDataReader.ReadInt32(1556) != 0, "");
                SetCompanyName(codigoAliadoComercial);
                // The parameters go to setters with different names, serial to SetPhoneNumber and
                // idEmpresa to SetAddressLine1, so their order matters to callers.
                SetPhoneNumber(serial);
                SetAddressLine1(idEmpresa);
                SetAddressLine2(razonSocial);
                LicenseStatus = EmbeddedDataReader.ReadInt32(1560);
                if (ActivationState == EmbeddedDataReader.ReadInt32(1564))
                {
                    VerifyLicense();
                }
            }
            else
            {
                // When disabled, the same stored text as the other overload is reported and the
                // given values are not stored.
                SetMessage(EmbeddedDataReader.ReadInt32(1568), EmbeddedStringReader.ReadString(12420), EmbeddedDataReader.ReadInt32(1572) != 0, "");
            }
        }

        #endregion
    }
}
