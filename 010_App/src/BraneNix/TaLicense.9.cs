/*
 * Handles the license side of station and version reporting: a remote license check against the
 * database, guarded getters and senders, and writing an offline license file. Status codes, flags
 * and texts come from EmbeddedDataReader and EmbeddedStringReader lookups. Where exceptions are
 * caught here, they are reported through SetMessage or Logger rather than rethrown. The methods
 * rely on the database connection fields and on flags such as feAvailable, canPutVersion and
 * isOfflineEnabled being set beforehand.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.IO;
using System.Net;
using App.Extensions;
using BraneNix.DAL;
using BraneNix.DTO;
using GarnoVio.Web.TotalCoin.DTO;
using BraneNix.Package;

namespace BraneNix
{
    public partial class TaLicense
    {
        #region private methods

        /// <summary>
        /// Succeeds only if the database accepts the command run with the stored connection fields
        /// and the native helper's value for sUser equals sExpected. flOk keeps its embedded
        /// default unless that match happens.
        /// </summary>
        private Boolean ValidateRemoteLicense(string sUser, string sExpected)
        {
            SetMessage(EmbeddedDataReader.ReadInt32(3452), string.Empty, EmbeddedDataReader.ReadInt32(3456) != 0, "");

            Boolean flOk = EmbeddedDataReader.ReadInt32(3460) != 0;

            string sLogger_Error = "";
            try
            {
                if (execScriptDal.ExecuteCommand(dbServer, dbName, dbUser, dbPassword))
                {
                    string sTmp = THelperInvocdll.TDllImport_SAINT_User(dbServer, dbUser, dbPassword, dbName, sUser);
                    // ToUpper on both sides makes the comparison case-insensitive, so abc and ABC
                    // match.
                    if (sTmp.ToUpper() == sExpected.ToUpper())
                        flOk = EmbeddedDataReader.ReadInt32(3464) != 0;
                    else
                        SetMessage(EmbeddedDataReader.ReadInt32(3468), EmbeddedStringReader.ReadString(17105), EmbeddedDataReader.ReadInt32(3472) != 0, "");
                }
                else
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(3476), EmbeddedStringReader.ReadString(9210), EmbeddedDataReader.ReadInt32(3480) != 0, "");
                }
            }
            catch (Exception ex)
            {
                // Each caught failure raises ActivationState by the embedded step, so failures
                // accumulate on the instance across calls.
                ActivationState = ActivationState + EmbeddedDataReader.ReadInt32(3484);
                sLogger_Error = ex.Message;
            }
            finally
            {
                // This check runs even when no exception occurred. In that case sLogger_Error is
                // empty and only the fixed text is appended, provided ActivationState is already
                // over the threshold from earlier failures.
                if (ActivationState > EmbeddedDataReader.ReadInt32(3488))
                    SetMessage(EmbeddedDataReader.ReadInt32(3492), EmbeddedStringReader.ReadString(17148) + sLogger_Error, EmbeddedDataReader.ReadInt32(3496) != 0, "");
            }
            return flOk;
        }

        #endregion

        #region public methods

        /// <summary>
        /// Callers get an empty string, with a message set, whenever feAvailable is false.
        /// </summary>
        public string Get_Fe()
        {
            if (feAvailable)
            {
                return feValue;
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3500), EmbeddedStringReader.ReadString(16345), EmbeddedDataReader.ReadInt32(3504) != 0, "");
                return string.Empty;
            }
        }

        /// <summary>
        /// The return value comes from the embedded table and does not reflect whether registration
        /// or revalidation succeeded. Error carries the outcome.
        /// </summary>
        public Boolean PostStationDetail(List<TStationDetail_DTO> oStationList)
        {
            RegisterStationDetails(oStationList);
            if (Error == EmbeddedDataReader.ReadInt32(3508))
            {
                ValidateLicense(EmbeddedDataReader.ReadInt32(3512) != 0, EmbeddedDataReader.ReadInt32(3516) != 0, EmbeddedDataReader.ReadInt32(3520) != 0);
            }

            return EmbeddedDataReader.ReadInt32(3524) != 0;
        }

        /// <summary>
        /// Follows the same flow as PostStationDetail, but sends through SendStationDetails and
        /// uses its own embedded codes.
        /// </summary>
        public Boolean PutStationDetail(List<TStationDetail_DTO> oStationList)
        {
            SendStationDetails(oStationList);
            if (Error == EmbeddedDataReader.ReadInt32(3528))
            {
                ValidateLicense(EmbeddedDataReader.ReadInt32(3532) != 0, EmbeddedDataReader.ReadInt32(3536) != 0, EmbeddedDataReader.ReadInt32(3540) != 0);
            }

            return EmbeddedDataReader.ReadInt32(3544) != 0;
        }

        public void PutAppVers(string Vers)
        {
            // When sending is disabled, the same message entry as in Get_Fe's unavailable case is
            // set and nothing is sent.
            if (canPutVersion)
            {
                try
                {
                    SendAppVersion(Vers);
                }
                catch (Exception ex)
                {
                    string sError = EmbeddedStringReader.ReadString(17219);
                    // The user-facing text stays short, while the fourth argument also carries
                    // ex.Message after a separator.
                    SetMessage(EmbeddedDataReader.ReadInt32(3548), sError, EmbeddedDataReader.ReadInt32(3552) != 0, sError + EmbeddedStringReader.ReadString(11615) + ex.Message);
                }
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3556), EmbeddedStringReader.ReadString(16345), EmbeddedDataReader.ReadInt32(3560) != 0, "");
            }
        }

        public void postLicenseOffline()
        {
            //**************************
            // Generar un Archivo Offline
            // **************************
            if (isOfflineEnabled)
            {
                try
                {
                    // BuildValidationText(appId) supplies the query. Each field below is read from
                    // a fixed table, row and column of its result.
                    DataSet ds = execScriptDal.ExecuteDataSet(dbServer, dbName, dbUser, dbPassword, BuildValidationText(appId), EmbeddedDataReader.ReadInt32(3564) != 0, EmbeddedDataReader.ReadInt32(3568) != 0);

                    // If the query fails, the fields keep their earlier values and the file is
                    // still written with them.
                    if (execScriptDal.IsSuccessStatus)
                    {
                        clientCode = ds.Tables[EmbeddedDataReader.ReadInt32(3572)].Rows[EmbeddedDataReader.ReadInt32(3576)][EmbeddedDataReader.ReadInt32(3580)].ToString();
                        LicenseKey = ds.Tables[EmbeddedDataReader.ReadInt32(3584)].Rows[EmbeddedDataReader.ReadInt32(3588)][EmbeddedDataReader.ReadInt32(3592)].ToString();
                        branchCode = ds.Tables[EmbeddedDataReader.ReadInt32(3596)].Rows[EmbeddedDataReader.ReadInt32(3600)][EmbeddedDataReader.ReadInt32(3604)].ToString();
                        sessionToken = ds.Tables[EmbeddedDataReader.ReadInt32(3608)].Rows[EmbeddedDataReader.ReadInt32(3612)][EmbeddedDataReader.ReadInt32(3616)].ToString();
                        issuedDate = ds.Tables[EmbeddedDataReader.ReadInt32(3620)].Rows[EmbeddedDataReader.ReadInt32(3624)][EmbeddedDataReader.ReadInt32(3628)].ToString();
                        // The address and business name are refreshed only when the LicenseStatus
                        // comparison gives the expected embedded result. Otherwise the file
                        // carries their earlier values.
                        if ((LicenseStatus == EmbeddedDataReader.ReadInt32(3632) ? 1 : 0) == EmbeddedDataReader.ReadInt32(3636))
                        {
                            addressLine1 = ds.Tables[EmbeddedDataReader.ReadInt32(3640)].Rows[EmbeddedDataReader.ReadInt32(3644)][EmbeddedDataReader.ReadInt32(3648)].ToString();
                            RazonSocial = ds.Tables[EmbeddedDataReader.ReadInt32(3652)].Rows[EmbeddedDataReader.ReadInt32(3656)][EmbeddedDataReader.ReadInt32(3660)].ToString();
                        }
                    }

                    // The name joins the license key, app id, branch code and license status with
                    // one separator and adds a fixed suffix. Equal values therefore produce the
                    // same file name.
                    string sFilename = LicenseKey + EmbeddedStringReader.ReadString(12621) + appId.ToString() + EmbeddedStringReader.ReadString(12621) + branchCode.ToString() + EmbeddedStringReader.ReadString(12621) + LicenseStatus.ToString() + EmbeddedStringReader.ReadString(12624);

                    // File.Create overwrites an existing file of that name, so the latest call
                    // replaces earlier content.
                    using (FileStream fs = File.Create(AppPaths.LicenseDirectory + EmbeddedStringReader.ReadString(12616) + sFilename))
                    {
                        UTF8Encoding utf8 = new UTF8Encoding(EmbeddedDataReader.ReadInt32(3700) != 0);
                        string sDetail = EmbeddedStringReader.ReadString(12365);
                        // Fields are joined in a fixed order with one separator. The last two are
                        // Base64-encoded, so a reader must split in this order and decode them.
                        byte[] EscribirEstaFrase = utf8.GetBytes(clientCode + sDetail + LicenseKey + sDetail + branchCode + sDetail + sessionToken + sDetail + issuedDate + sDetail + Base64Codec.EncodeBase64(addressLine1) + sDetail + Base64Codec.EncodeBase64(RazonSocial));
                        fs.Write(EscribirEstaFrase, EmbeddedDataReader.ReadInt32(3760), EscribirEstaFrase.Length);
                    }
                }
                catch (Exception)
                {
                    // The exception detail is dropped; only a fixed text is logged.
                    Logger.WriteLog(logSource, EmbeddedStringReader.ReadString(17278), EmbeddedDataReader.ReadInt32(3764) != 0, "", EmbeddedStringReader.ReadString(124));
                }
            }
        }
        #endregion

        private sealed class GeoLocationResponse
        {
            /// <summary>
            /// The @ prefix escapes the keyword as, so the property's name is as.
            /// </summary>
            public string @as { get; set; }

            public string city { get; set; }

            public string country { get; set; }

            public string countryCode { get; set; }

            public string isp { get; set; }

            public double lat { get; set; }

            public double lon { get; set; }

            public string org { get; set; }

            public string query { get; set; }

            public string region { get; set; }

            public string regionName { get; set; }

            public string status { get; set; }

            public string timezone { get; set; }

            public string zip { get; set; }
        }

        private sealed class LicenseWebClient : WebClient
        {
            /// <summary>
            /// WebClient exposes no timeout setting, so this override sets every request's Timeout,
            /// in milliseconds, from the embedded table.
            /// </summary>
            protected override WebRequest GetWebRequest(Uri uri)
            {
                WebRequest oRequest = base.GetWebRequest(uri);
                oRequest.Timeout = EmbeddedDataReader.ReadInt32(8682);
                return oRequest;
            }
        }
    }
}
