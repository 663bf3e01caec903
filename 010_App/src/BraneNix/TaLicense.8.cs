/*
 * Handles license checks and license-based lookups for the partial class, keeping its results in
 * instance fields and reporting outcomes through SetMessage. VerificarLicenciaOffline validates
 * its inputs, picks a branch from the license type to fill the key, status and branch fields, and
 * hands off to ProcesarParametros only when ActivationState matches a stored value. The two store
 * getters turn the license key into an encrypted, Base64-encoded URL segment, fetch a generic DTO
 * over HTTP, and copy its inner data into storeData. Get_User and Get_IsValidUser run only when
 * canPutVersion is set, and they query the database or delegate to ValidateRemoteLicense.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Newtonsoft.Json;
using BraneNix.DAL;
using App.Extensions;

namespace BraneNix
{
    public partial class TaLicense
    {
        public void VerificarLicenciaOffline(Int32 TipoLicencia, string IdApp, string Vers, string prefApp = "", string Licencia = "", string CodSucu = "00000", string Token = "")
        {
            // The message and the three flags are reset from the embedded table before any
            // validation, so each early return below leaves these reset values rather than values
            // from an earlier call.
            SetMessage(EmbeddedDataReader.ReadInt32(3124), "", EmbeddedDataReader.ReadInt32(3128) != 0, "");
            IsEnabled = EmbeddedDataReader.ReadInt32(3132) != 0;
            hasError = EmbeddedDataReader.ReadInt32(3136) != 0;
            checkRemote = EmbeddedDataReader.ReadInt32(3140) != 0;
            // branchCode is assigned here for every license type, including the default "00000"
            // when the caller omits CodSucu.
            branchCode = CodSucu;
            // gracePeriodDays receives the license type number itself; no day count is computed in
            // this method.
            gracePeriodDays = TipoLicencia;
            if (loggingEnabled)
            {
                Logger.Write(logSource, EmbeddedStringReader.ReadString(14631), EmbeddedDataReader.ReadInt32(3144) != 0, "", EmbeddedStringReader.ReadString(124));
            }
            try
            {
                // appId is assigned only after its check passes, so a failed check returns early
                // and leaves the previous appId, and the same holds for appVersion below.
                if (ArgumentGuard.IsInvalid(ValidateInput(IdApp, EmbeddedStringReader.ReadString(14678), EmbeddedDataReader.ReadInt32(3148), "")))
                {
                    return;
                }
                appId = IdApp;

                if (ArgumentGuard.IsInvalid(ValidateInput(Vers, EmbeddedStringReader.ReadString(14820), EmbeddedDataReader.ReadInt32(3152), "")))
                {
                    return;
                }
                appVersion = Vers;

                // The branch code is validated only for one license type; for the others, the
                // value assigned above is kept without checks.
                if (TipoLicencia == EmbeddedDataReader.ReadInt32(3156))
                {
                    if (ArgumentGuard.IsInvalid(ValidateInput(CodSucu, EmbeddedStringReader.ReadString(1827), EmbeddedDataReader.ReadInt32(3160), EmbeddedStringReader.ReadString(14897))))
                    {
                        return;
                    }
                    branchCode = CodSucu;
                }

                int tipo = TipoLicencia;
                // The switch subtracts a stored base from the type, so three consecutive type
                // numbers map to cases 0, 1 and 2; for example, a type equal to base plus 1
                // selects case 1.
                switch (tipo - EmbeddedDataReader.ReadInt32(3164))
                {
                    case 0:
                        // In case 0 the caller's key is used exactly as given.
                        licenseKey = Licencia;
                        if (loggingEnabled)
                        {
                            Logger.Write(logSource, EmbeddedStringReader.ReadString(12553) + licenseKey, EmbeddedDataReader.ReadInt32(3168) != 0, "", EmbeddedStringReader.ReadString(124));
                        }
                        // An empty key sets the error message and hasError and returns before the
                        // ActivationState check, so ProcesarParametros is not run.
                        if (licenseKey == "")
                        {
                            SetMessage(EmbeddedDataReader.ReadInt32(3172), EmbeddedStringReader.ReadString(14970), EmbeddedDataReader.ReadInt32(3176) != 0, "");
                            hasError = EmbeddedDataReader.ReadInt32(3180) != 0;
                            return;
                        }
                        // In cases 0 and 1, deviceName mirrors the license key.
                        deviceName = licenseKey;
                        LicenseStatus = EmbeddedDataReader.ReadInt32(3184);
                        branchCodeCurrent = branchCode;
                        if (loggingEnabled)
                        {
                            Logger.Write(logSource, EmbeddedStringReader.ReadString(15104) + branchCodeCurrent, EmbeddedDataReader.ReadInt32(3188) != 0, "", EmbeddedStringReader.ReadString(124));
                        }
                        break;

                    case 1:
                        // Unlike case 0, this case runs Licencia through ValidateInput, with a
                        // detail text that embeds the value.
                        if (ArgumentGuard.IsInvalid(ValidateInput(Licencia, EmbeddedStringReader.ReadString(15125), EmbeddedDataReader.ReadInt32(3192), EmbeddedStringReader.ReadString(839) + Licencia + EmbeddedStringReader.ReadString(934))))
                        {
                            return;
                        }
                        // The stored key is the caller's value wrapped between two fixed strings,
                        // and the parameter is rebuilt the same way.
                        licenseKey = EmbeddedStringReader.ReadString(1003) + Licencia + EmbeddedStringReader.ReadString(1006);
                        Licencia = EmbeddedStringReader.ReadString(1003) + Licencia + EmbeddedStringReader.ReadString(1006);
                        deviceName = licenseKey;
                        LicenseStatus = EmbeddedDataReader.ReadInt32(3196);
                        appName = EmbeddedStringReader.ReadString(15216);
                        branchCodeCurrent = branchCode;
                        if (loggingEnabled)
                        {
                            Logger.Write(logSource, EmbeddedStringReader.ReadString(12553) + licenseKey, EmbeddedDataReader.ReadInt32(3200) != 0, "", EmbeddedStringReader.ReadString(124));
                            // branchName is not set in this method, so this log line shows
                            // whatever that field already held.
                            Logger.Write(logSource, EmbeddedStringReader.ReadString(15104) + branchCodeCurrent + EmbeddedStringReader.ReadString(160) + branchName, EmbeddedDataReader.ReadInt32(3204) != 0, "", EmbeddedStringReader.ReadString(124));
                        }
                        break;

                    case 2:
                        // Case 2 needs a prefix and does not assign licenseKey, so the later
                        // cachedLicense assignment copies whatever key was already stored.
                        if (ArgumentGuard.IsInvalid(ValidateInput(prefApp, EmbeddedStringReader.ReadString(15259), EmbeddedDataReader.ReadInt32(3208), EmbeddedStringReader.ReadString(1256))))
                        {
                            return;
                        }
                        appPrefix = prefApp;
                        branchCodeCurrent = branchCode;
                        LicenseStatus = EmbeddedDataReader.ReadInt32(3212);
                        break;

                    default:
                        // An unknown type only sets a message; it neither returns nor sets
                        // hasError, so execution still reaches the ActivationState check.
                        SetMessage(EmbeddedDataReader.ReadInt32(3216), EmbeddedStringReader.ReadString(15807), EmbeddedDataReader.ReadInt32(3220) != 0, "");
                        break;
                }

                // ActivationState is not assigned here, so whether processing continues depends on
                // state set elsewhere; the key is cached before ProcesarParametros receives the
                // original type and IdApp.
                if (ActivationState == EmbeddedDataReader.ReadInt32(3224))
                {
                    cachedLicense = licenseKey;
                    ProcesarParametros(TipoLicencia, IdApp, EmbeddedDataReader.ReadInt32(3228) != 0);
                }
            }
            catch (Exception e)
            {
                // Exceptions are not rethrown; the exception text is appended to the message
                // detail and hasError is set, so callers must inspect the fields.
                string f = EmbeddedStringReader.ReadString(16126);
                SetMessage(EmbeddedDataReader.ReadInt32(3232), EmbeddedStringReader.ReadString(16126), EmbeddedDataReader.ReadInt32(3236) != 0, f + EmbeddedStringReader.ReadString(11615) + e.Message);
                hasError = EmbeddedDataReader.ReadInt32(3240) != 0;
            }
        }

        /// <summary>
        /// Fetches store data only when isRegistered is set. The URL is ServiceUrl plus a fixed
        /// path plus the encrypted, Base64-encoded licenseKey. There is no try/catch here, so
        /// exceptions from encryption or the HTTP call reach the caller.
        /// </summary>
        public void Get_SimplitStore()
        {
            if (isRegistered)
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3244), string.Empty, EmbeddedDataReader.ReadInt32(3248) != 0, "");
                GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO resultData = new GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO();

                using (LicenseHttpClient cs = new LicenseHttpClient())
                {
                    string encode = Base64Codec.EncodeBase64(EncryptExtensions.EncryptTextSync(licenseKey));

                    cs.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(3252);
                    cs.ApiKey = AccessToken;
                    BraneNix.DTO.TClassGeneric_DTO<BraneNix.DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO> ress = cs.GetObject<BraneNix.DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO>(ServiceUrl + EmbeddedStringReader.ReadString(16199) + encode, EmbeddedDataReader.ReadInt32(3256) != 0, EmbeddedDataReader.ReadInt32(3260) != 0);

                    // A response is accepted in two stages: first the transport success flag,
                    // turned into 0 or 1 and compared with a stored value, and then Info.Error,
                    // compared with another stored value.
                    if ((cs.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(3264))
                    {
                        if (ress.Info.Error == EmbeddedDataReader.ReadInt32(3268))
                        {
                            resultData = ress.Data;
                            // Only the inner Data of the response DTO is kept; the instance
                            // created before the request is simply replaced.
                            storeData = resultData.Data;
                        }
                        else
                        {
                            // A reply that arrived but carries a non-matching Info.Error gets a
                            // fixed message, while transport failures pass the client's
                            // ErrorMessage through.
                            SetMessage(EmbeddedDataReader.ReadInt32(3272), EmbeddedStringReader.ReadString(16256), EmbeddedDataReader.ReadInt32(3276) != 0, "");
                        }
                    }
                    else
                    {
                        SetMessage(EmbeddedDataReader.ReadInt32(3280), cs.ErrorMessage, EmbeddedDataReader.ReadInt32(3284) != 0, "");
                    }
                    cs.Dispose();
                }
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3288), EmbeddedStringReader.ReadString(16345), EmbeddedDataReader.ReadInt32(3292) != 0, "");
            }
        }


        /// <summary>
        /// Works like Get_SimplitStore with three differences: the key is joined to appId with a
        /// fixed separator before encryption, the URL is built on authHeaderName instead of
        /// ServiceUrl, and the whole body sits in a try block whose catch sets a fixed message
        /// without the exception text.
        /// </summary>
        public void Get_SimplitStoreV2()
        {
            try
            {
                if (isRegistered)
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(3296), string.Empty, EmbeddedDataReader.ReadInt32(3300) != 0, "");
                    GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO resultData = new GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO();

                    using (LicenseHttpClient cs = new LicenseHttpClient())
                    {
                        string encode = Base64Codec.EncodeBase64(EncryptExtensions.EncryptTextSync(licenseKey + EmbeddedStringReader.ReadString(12365) + appId));

                        cs.ContentFormat = (ContentType)EmbeddedDataReader.ReadInt32(3304);
                        cs.ApiKey = AccessToken;

                        // The request base comes from the authHeaderName field, not from
                        // ServiceUrl.
                        var url = authHeaderName + EmbeddedStringReader.ReadString(16380) + encode;
                        if (loggingEnabled)
                        {
                            // When logging is on, the full URL is written, including the encoded
                            // key segment.
                            Logger.Write(logSource, EmbeddedStringReader.ReadString(16441) + Convert.ToString(url), EmbeddedDataReader.ReadInt32(3308) != 0, "", EmbeddedStringReader.ReadString(124));
                        }
                        BraneNix.DTO.TClassGeneric_DTO<BraneNix.DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO> ress = cs.GetObject<BraneNix.DTO.TInfoEstatus_DTO, GarnoVio.Web.TotalCoin.DTO.TSimplitStore_DTO>(url, EmbeddedDataReader.ReadInt32(3312) != 0, EmbeddedDataReader.ReadInt32(3316) != 0);

                        if (loggingEnabled)
                        {
                            Logger.Write(logSource, EmbeddedStringReader.ReadString(16478) + Convert.ToString(cs.IsSuccess), EmbeddedDataReader.ReadInt32(3320) != 0, "", EmbeddedStringReader.ReadString(124));
                        }

                        if ((cs.IsSuccess ? 1 : 0) == EmbeddedDataReader.ReadInt32(3324))
                        {
                            if (loggingEnabled)
                            {
                                // The service's error code and message are logged before they are
                                // checked, so failed replies can still be traced.
                                Logger.Write(logSource, EmbeddedStringReader.ReadString(16513) + Convert.ToString(ress.Info.Error), EmbeddedDataReader.ReadInt32(3328) != 0, "", EmbeddedStringReader.ReadString(124));
                                Logger.Write(logSource, EmbeddedStringReader.ReadString(16554) + Convert.ToString(ress.Info.Mensaje), EmbeddedDataReader.ReadInt32(3332) != 0, "", EmbeddedStringReader.ReadString(124));
                            }
                            if (ress.Info.Error == EmbeddedDataReader.ReadInt32(3336))
                            {
                                resultData = ress.Data;
                                storeData = resultData.Data;
                            }
                            else
                            {
                                SetMessage(EmbeddedDataReader.ReadInt32(3340), EmbeddedStringReader.ReadString(16256), EmbeddedDataReader.ReadInt32(3344) != 0, "");
                            }
                        }
                        else
                        {
                            SetMessage(EmbeddedDataReader.ReadInt32(3348), cs.ErrorMessage, EmbeddedDataReader.ReadInt32(3352) != 0, "");
                        }
                        cs.Dispose();
                    }
                }
                else
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(3356), EmbeddedStringReader.ReadString(16345), EmbeddedDataReader.ReadInt32(3360) != 0, "");
                }
            }
            catch (Exception)
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3364), EmbeddedStringReader.ReadString(16599), EmbeddedDataReader.ReadInt32(3368) != 0, "");
            }
        }


        /// <summary>
        /// Returns one cell, chosen by stored table, row and column indexes, from a query built on
        /// codUser. The result stays "" when canPutVersion is off, when the DAL reports failure, or
        /// when any exception occurs.
        /// </summary>
        public string Get_User(string codUser)
        {
            string Srespuesta = "";
            if (canPutVersion)
            {
                try
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(3372), string.Empty, EmbeddedDataReader.ReadInt32(3376) != 0, "");
                    // The user code is recorded through SetNotes before the query runs.
                    SetNotes(codUser);
                    DataSet ds = execScriptDal.ExecuteDataSet(dbServer, dbName, dbUser, dbPassword, BuildUserQuery(codUser), EmbeddedDataReader.ReadInt32(3380) != 0, EmbeddedDataReader.ReadInt32(3384) != 0);

                    if (execScriptDal.IsSuccessStatus)
                    {
                        // If the result has no tables or rows, the indexing throws and the catch
                        // below handles it, so "" is returned.
                        Srespuesta = ds.Tables[EmbeddedDataReader.ReadInt32(3388)].Rows[EmbeddedDataReader.ReadInt32(3392)][EmbeddedDataReader.ReadInt32(3396)].ToString();
                    }
                    else
                    {
                        // When the DAL call returns but reports failure, only a fixed message is
                        // set and the dataset is not read.
                        SetMessage(EmbeddedDataReader.ReadInt32(3400), EmbeddedStringReader.ReadString(16676), EmbeddedDataReader.ReadInt32(3404) != 0, "");
                    }
                }
                catch (Exception e)
                {
                    string f = EmbeddedStringReader.ReadString(16767);
                    SetMessage(EmbeddedDataReader.ReadInt32(3408), EmbeddedStringReader.ReadString(16767), EmbeddedDataReader.ReadInt32(3412) != 0, f + EmbeddedStringReader.ReadString(11615) + e.Message);
                }
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3416), EmbeddedStringReader.ReadString(16345), EmbeddedDataReader.ReadInt32(3420) != 0, "");
            }

            return Srespuesta;
        }

        /// <summary>
        /// The result starts as a stored default and is replaced only by the value from
        /// ValidateRemoteLicense. An exception, or canPutVersion being off, returns that default.
        /// </summary>
        public bool Get_IsValidUser(string codUser, string password)
        {
            bool bresponse = EmbeddedDataReader.ReadInt32(3424) != 0;
            if (canPutVersion)
            {
                try
                {
                    SetMessage(EmbeddedDataReader.ReadInt32(3428), string.Empty, EmbeddedDataReader.ReadInt32(3432) != 0, "");
                    SetNotes(codUser);
                    // The password is passed to SetReference before validation, and the user code
                    // goes to SetNotes, in the same order as Get_User.
                    SetReference(password);
                    bresponse = ValidateRemoteLicense(codUser, password);
                }
                catch (Exception e)
                {
                    string f = EmbeddedStringReader.ReadString(16844);
                    SetMessage(EmbeddedDataReader.ReadInt32(3436), EmbeddedStringReader.ReadString(16844), EmbeddedDataReader.ReadInt32(3440) != 0, f + EmbeddedStringReader.ReadString(11615) + e.Message);
                }
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(3444), EmbeddedStringReader.ReadString(16345), EmbeddedDataReader.ReadInt32(3448) != 0, "");
            }

            return bresponse;
        }

        /// <summary>
        /// Builds the SQL text from fixed fragments with the value inserted between two of them.
        /// </summary>
        private string BuildUserQuery(string tipocampo)
        {
            string _return = string.Empty;

            _return += EmbeddedStringReader.ReadString(16919);
            _return += EmbeddedStringReader.ReadString(16966);
            // Single quotes are doubled, so a'b becomes a''b. A null value concatenates as an
            // empty string, because C# string concatenation treats null as empty.
            _return = _return + EmbeddedStringReader.ReadString(17001) + (tipocampo == null ? null : tipocampo.Replace("'", "''")) + EmbeddedStringReader.ReadString(6704);
            _return += EmbeddedStringReader.ReadString(17036);
            return _return;
        }
    }
}
