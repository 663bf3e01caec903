/*
 * Verifies and sets up an application license in one call, leaving its results in the instance's
 * fields rather than returning them. It first resets the message and the IsEnabled and hasError
 * flags, then stores the forced-check flag, branch code and license type. It validates the
 * application id, name and version, then picks one of four setups from the license type: stored
 * data, a key the caller passes in, company details from the database, or a fixed token. Each
 * setup that succeeds sets licenseKey and copies it into deviceName. Depending on ActivationState,
 * it then runs counts through execScriptDal, may test a connection and call ValidateLicense, and
 * may call CloseData. Any exception becomes a message plus the error flag.
 */
using System;
using System.Data;
using App.Extensions;

namespace BraneNix
{
    public partial class TaLicense
    {
        /// <summary>
        /// TipoLicencia both selects the branch below and is stored as gracePeriodDays. The
        /// optional parameters are read only by the branches that need them: Licencia by case 1,
        /// prefApp by case 2, IdEmpresa and RazonSocial by cases 2 and 3, and Token by case 3.
        /// Callers get no return value and must read the instance's status fields afterwards.
        /// </summary>
        public void VerificarLicencia(int TipoLicencia, string IdApp, string NombreApp, string Vers, string prefApp = "", string Licencia = "", bool ForceCheck = false, string IdEmpresa = "", string RazonSocial = "", string CodSucu = "00000", string Token = "")
        {
            // The message and flags are reset before any validation. Every early return below
            // therefore leaves these values in place unless a later call has already changed them.
            this.SetMessage(EmbeddedDataReader.ReadInt32(2800), "", EmbeddedDataReader.ReadInt32(2804) != 0, "");
            this.IsEnabled = (EmbeddedDataReader.ReadInt32(2808) != 0);
            this.hasError = (EmbeddedDataReader.ReadInt32(2812) != 0);
            this.checkRemote = ForceCheck;
            this.branchCode = CodSucu;
            // The license type is kept in gracePeriodDays exactly as passed, with no conversion.
            this.gracePeriodDays = TipoLicencia;
            if (this.loggingEnabled)
            {
                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(14631), EmbeddedDataReader.ReadInt32(2816) != 0, "", EmbeddedStringReader.ReadString(124));
            }
            try
            {
                // Each required input goes through ValidateInput, and ArgumentGuard.IsInvalid
                // decides whether to stop. The matching field is assigned only after the check
                // passes, so a rejected value never reaches appId, appName or appVersion.
                if (ArgumentGuard.IsInvalid(this.ValidateInput(IdApp, EmbeddedStringReader.ReadString(14678), EmbeddedDataReader.ReadInt32(2820), "")))
                {
                    return;
                }
                else
                {
                    this.appId = IdApp;
                    if (ArgumentGuard.IsInvalid(this.ValidateInput(NombreApp, EmbeddedStringReader.ReadString(14745), EmbeddedDataReader.ReadInt32(2824), "")))
                    {
                        return;
                    }
                    // The stored name is upper-cased, and case 1 later overwrites it.
                    this.appName = NombreApp.ToUpper();
                    if (ArgumentGuard.IsInvalid(this.ValidateInput(Vers, EmbeddedStringReader.ReadString(14820), EmbeddedDataReader.ReadInt32(2828), "")))
                    {
                        return;
                    }
                    this.appVersion = Vers;
                    if (TipoLicencia == EmbeddedDataReader.ReadInt32(2832))
                    {
                        if (ArgumentGuard.IsInvalid(this.ValidateInput(CodSucu, EmbeddedStringReader.ReadString(1827), EmbeddedDataReader.ReadInt32(2836), EmbeddedStringReader.ReadString(14897))))
                        {
                            return;
                        }
                        this.branchCode = CodSucu;
                    }
                    else
                    {
                        this.branchCode = CodSucu;
                        this.branchCodeCurrent = this.branchCode;
                    }
                    // The case is the license type minus a base value read from the table. For
                    // example, a TipoLicencia two above that base runs case 2. Any other
                    // difference reaches default, which sets a message but does not return, so the
                    // activation block after the switch still runs.
                    switch (TipoLicencia - EmbeddedDataReader.ReadInt32(2840))
                    {
                        case 0:
                            // licenseKey is tested right after PrepareData. An empty key ends the
                            // method with a message and the error flag set.
                            this.PrepareData();
                            if (this.loggingEnabled)
                            {
                                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(12553) + this.licenseKey, EmbeddedDataReader.ReadInt32(2844) != 0, "", EmbeddedStringReader.ReadString(124));
                            }
                            if (this.licenseKey == "")
                            {
                                this.SetMessage(EmbeddedDataReader.ReadInt32(2848), EmbeddedStringReader.ReadString(14970), EmbeddedDataReader.ReadInt32(2852) != 0, "");
                                this.hasError = (EmbeddedDataReader.ReadInt32(2856) != 0);
                                return;
                            }
                            this.deviceName = this.licenseKey;
                            this.LicenseStatus = EmbeddedDataReader.ReadInt32(2860);
                            // The GetDefaultText query decides where the branch name comes from.
                            // If its row count exceeds a table value, the branch header query
                            // supplies the name from a fixed table, row and column. Otherwise a
                            // fixed string is used.
                            DataSet dsdataSet = this.execScriptDal.ExecuteDataSet(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.GetDefaultText(), EmbeddedDataReader.ReadInt32(2864) != 0, EmbeddedDataReader.ReadInt32(2868) != 0);
                            if (dsdataSet.Tables[EmbeddedDataReader.ReadInt32(2872)].Rows.Count > EmbeddedDataReader.ReadInt32(2876))
                            {
                                DataSet ds = this.execScriptDal.ExecuteDataSet(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildBranchHeader(), EmbeddedDataReader.ReadInt32(2880) != 0, EmbeddedDataReader.ReadInt32(2884) != 0);
                                // Only the status of the branch header query is checked here. A
                                // failure reports the branch code in the message and stops before
                                // anything is logged.
                                if (this.execScriptDal.IsSuccessStatus)
                                {
                                    this.branchName = ds.Tables[EmbeddedDataReader.ReadInt32(2888)].Rows[EmbeddedDataReader.ReadInt32(2892)][EmbeddedDataReader.ReadInt32(2896)].ToString();
                                    this.branchCodeCurrent = this.branchCode;
                                }
                                else
                                {
                                    this.SetMessage(EmbeddedDataReader.ReadInt32(2900), EmbeddedStringReader.ReadString(15037) + this.branchCode + EmbeddedStringReader.ReadString(15064), EmbeddedDataReader.ReadInt32(2904) != 0, "");
                                    return;
                                }
                            }
                            else
                            {
                                this.branchName = EmbeddedStringReader.ReadString(15085);
                                this.branchCodeCurrent = this.branchCode;
                            }
                            if (this.loggingEnabled)
                            {
                                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(15104) + this.branchCodeCurrent + EmbeddedStringReader.ReadString(160) + this.branchName, EmbeddedDataReader.ReadInt32(2908) != 0, "", EmbeddedStringReader.ReadString(124));
                            }
                            break;
                        case 1:
                            // The detail passed to ValidateInput embeds the raw Licencia between
                            // two fixed strings, so the rejected value appears in the report.
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(Licencia, EmbeddedStringReader.ReadString(15125), EmbeddedDataReader.ReadInt32(2912), EmbeddedStringReader.ReadString(839) + Licencia + EmbeddedStringReader.ReadString(934))))
                            {
                                return;
                            }
                            // The caller's key is stored wrapped between two fixed strings, and
                            // deviceName receives the same wrapped value.
                            this.licenseKey = EmbeddedStringReader.ReadString(1003) + Licencia + EmbeddedStringReader.ReadString(1006);
                            Licencia = EmbeddedStringReader.ReadString(1003) + Licencia + EmbeddedStringReader.ReadString(1006);
                            this.deviceName = this.licenseKey;
                            this.LicenseStatus = EmbeddedDataReader.ReadInt32(2916);
                            // The upper-cased NombreApp stored earlier is replaced here by a fixed
                            // name.
                            this.appName = EmbeddedStringReader.ReadString(15216);
                            this.branchCodeCurrent = this.branchCode;
                            if (this.loggingEnabled)
                            {
                                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(12553) + this.licenseKey, EmbeddedDataReader.ReadInt32(2920) != 0, "", EmbeddedStringReader.ReadString(124));
                                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(15104) + this.branchCodeCurrent + EmbeddedStringReader.ReadString(160) + this.branchName, EmbeddedDataReader.ReadInt32(2924) != 0, "", EmbeddedStringReader.ReadString(124));
                            }
                            break;
                        case 2:
                            // The three inputs are checked in order: prefix, IdEmpresa, then
                            // RazonSocial. The first failure stops the method, and the later
                            // fields keep their previous values.
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(prefApp, EmbeddedStringReader.ReadString(15259), EmbeddedDataReader.ReadInt32(2928), EmbeddedStringReader.ReadString(1256))))
                            {
                                return;
                            }
                            this.appPrefix = prefApp;
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(IdEmpresa, EmbeddedStringReader.ReadString(15336), EmbeddedDataReader.ReadInt32(2932), "")))
                            {
                                return;
                            }
                            // IdEmpresa is stored upper-cased in addressLine1, and RazonSocial is
                            // stored upper-cased in companyName.
                            this.addressLine1 = IdEmpresa.ToUpper();
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(RazonSocial, EmbeddedStringReader.ReadString(15415), EmbeddedDataReader.ReadInt32(2936), "")))
                            {
                                return;
                            }
                            this.companyName = RazonSocial.ToUpper();
                            this.LicenseStatus = EmbeddedDataReader.ReadInt32(2940);
                            // A separate ScriptExecutor supplies the company identifier through
                            // the GuId of its response. Only that executor's own status is
                            // checked, not execScriptDal's.
                            ScriptExecutor idEmp = new ScriptExecutor();
                            ServiceResponse idEmpresa = idEmp.ExecuteScript(this.dbServer, this.dbName, this.dbUser, this.dbPassword);
                            if (idEmp.IsSuccessStatus)
                            {
                                this.CompanyId = idEmpresa.GuId;
                            }
                            else
                            {
                                this.SetMessage(EmbeddedDataReader.ReadInt32(2944), EmbeddedStringReader.ReadString(15500), EmbeddedDataReader.ReadInt32(2948) != 0, "");
                                return;
                            }
                            // The company query fills cultureCode from a fixed cell. It is indexed
                            // only after the status check passes.
                            DataSet ds13 = this.execScriptDal.ExecuteDataSet(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildCompanyQuery(), EmbeddedDataReader.ReadInt32(2952) != 0, EmbeddedDataReader.ReadInt32(2956) != 0);
                            if (this.execScriptDal.IsSuccessStatus)
                            {
                                this.cultureCode = ds13.Tables[EmbeddedDataReader.ReadInt32(2960)].Rows[EmbeddedDataReader.ReadInt32(2964)][EmbeddedDataReader.ReadInt32(2968)].ToString();
                            }
                            else
                            {
                                this.SetMessage(EmbeddedDataReader.ReadInt32(2972), EmbeddedStringReader.ReadString(15583), EmbeddedDataReader.ReadInt32(2976) != 0, "");
                                return;
                            }
                            idEmp = null;
                            // BuildLicenseKey receives the raw IdEmpresa and RazonSocial, not the
                            // upper-cased copies held in the fields, and a fixed prefix is put in
                            // front of its result.
                            this.licenseKey = EmbeddedStringReader.ReadString(15658) + this.BuildLicenseKey(IdEmpresa, RazonSocial);
                            this.deviceName = this.licenseKey;
                            break;
                        case 3:
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(IdEmpresa, EmbeddedStringReader.ReadString(15336), EmbeddedDataReader.ReadInt32(2980), "")))
                            {
                                return;
                            }
                            this.addressLine1 = IdEmpresa.ToUpper();
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(RazonSocial, EmbeddedStringReader.ReadString(15415), EmbeddedDataReader.ReadInt32(2984), "")))
                            {
                                return;
                            }
                            this.companyName = RazonSocial.ToUpper();
                            if (ArgumentGuard.IsInvalid(this.ValidateInput(Token, EmbeddedStringReader.ReadString(15667), EmbeddedDataReader.ReadInt32(2988), "")))
                            {
                                return;
                            }
                            // The token must equal one fixed string exactly. Any other value sets
                            // a message and returns before licenseKey is assigned.
                            if (Token != EmbeddedStringReader.ReadString(15710))
                            {
                                this.SetMessage(EmbeddedDataReader.ReadInt32(2992), EmbeddedStringReader.ReadString(15739), EmbeddedDataReader.ReadInt32(2996) != 0, "");
                                return;
                            }
                            this.licenseKey = EmbeddedStringReader.ReadString(15768);
                            this.deviceName = this.licenseKey;
                            // This uses the same branch header lookup as case 0, but without the
                            // row-count check first. The name is read from the query result
                            // whenever the query succeeds.
                            DataSet dspDataSet = this.execScriptDal.ExecuteDataSet(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildBranchHeader(), EmbeddedDataReader.ReadInt32(3000) != 0, EmbeddedDataReader.ReadInt32(3004) != 0);
                            if (this.execScriptDal.IsSuccessStatus)
                            {
                                this.branchName = dspDataSet.Tables[EmbeddedDataReader.ReadInt32(3008)].Rows[EmbeddedDataReader.ReadInt32(3012)][EmbeddedDataReader.ReadInt32(3016)].ToString();
                                this.branchCodeCurrent = this.branchCode;
                            }
                            else
                            {
                                this.SetMessage(EmbeddedDataReader.ReadInt32(3020), EmbeddedStringReader.ReadString(15037) + this.branchCode + EmbeddedStringReader.ReadString(15064), EmbeddedDataReader.ReadInt32(3024) != 0, "");
                                return;
                            }
                            break;
                        default:
                            // An unknown license type only sets a message. licenseKey and
                            // deviceName keep whatever values they held before.
                            this.SetMessage(EmbeddedDataReader.ReadInt32(3028), EmbeddedStringReader.ReadString(15807), EmbeddedDataReader.ReadInt32(3032) != 0, "");
                            break;
                    }
                    // ActivationState is read here but not set by this method, so its value
                    // depends on earlier calls.
                    if (this.ActivationState == EmbeddedDataReader.ReadInt32(3036))
                    {
                        // Two counts run back to back, but the status is checked only once, after
                        // both have run. The two count results are not compared in this method.
                        int CountAppMax = this.execScriptDal.ExecuteCommandCount(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildFooter(), EmbeddedDataReader.ReadInt32(3040) != 0);
                        int CountApp = this.execScriptDal.ExecuteCommandCount(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildLicenseText(), EmbeddedDataReader.ReadInt32(3044) != 0);
                        // The success flag is turned into 1 or 0 before it is compared with a
                        // table value. A match sets a message that names appName, sets the error
                        // flag and stops.
                        if ((this.execScriptDal.IsSuccessStatus ? 1 : 0) == EmbeddedDataReader.ReadInt32(3048))
                        {
                            this.SetMessage(EmbeddedDataReader.ReadInt32(3052), EmbeddedStringReader.ReadString(15862) + this.appName, EmbeddedDataReader.ReadInt32(3056) != 0, "");
                            this.hasError = EmbeddedDataReader.ReadInt32(3060) != 0;
                            return;
                        }
                        if (this.loggingEnabled)
                        {
                            Logger.Write(this.logSource, EmbeddedStringReader.ReadString(15959), EmbeddedDataReader.ReadInt32(3064) != 0, "", EmbeddedStringReader.ReadString(124));
                        }
                        // cachedLicense receives the key only after the count step has passed its
                        // status check.
                        this.cachedLicense = this.licenseKey;
                        if (this.loggingEnabled)
                        {
                            Logger.Write(this.logSource, EmbeddedStringReader.ReadString(16032) + Convert.ToString(ForceCheck), EmbeddedDataReader.ReadInt32(3068) != 0, "", EmbeddedStringReader.ReadString(124));
                        }
                        // The remote check runs only when the caller forced it. It does not depend
                        // on checkRemote, even though that field holds the same flag.
                        if (ForceCheck)
                        {
                            if (this.loggingEnabled)
                            {
                                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(16059), EmbeddedDataReader.ReadInt32(3072) != 0, "", EmbeddedStringReader.ReadString(124));
                            }
                            // The result of TestConnection is turned into 1 or 0 and compared with
                            // a table value, and the comparison becomes isSuspended. Whether
                            // ValidateLicense runs then depends on comparing isSuspended the same
                            // way against another table value.
                            this.isSuspended = (this.TestConnection(EmbeddedDataReader.ReadInt32(3076) != 0) ? 1 : 0) == EmbeddedDataReader.ReadInt32(3080);
                            if (this.loggingEnabled)
                            {
                                Logger.Write(this.logSource, EmbeddedStringReader.ReadString(12520) + Convert.ToString(this.isSuspended), EmbeddedDataReader.ReadInt32(3084) != 0, "", EmbeddedStringReader.ReadString(124));
                            }
                            if ((this.isSuspended ? 1 : 0) == EmbeddedDataReader.ReadInt32(3088))
                            {
                                this.ValidateLicense(EmbeddedDataReader.ReadInt32(3092) != 0, EmbeddedDataReader.ReadInt32(3096) != 0, EmbeddedDataReader.ReadInt32(3100) != 0);
                            }
                        }
                    }
                    // This is a separate test, not an else. If both table values are equal, the
                    // count block and CloseData both run in the same call.
                    if (this.ActivationState == EmbeddedDataReader.ReadInt32(3104))
                    {
                        this.CloseData(TipoLicencia, IdApp, EmbeddedDataReader.ReadInt32(3108) != 0);
                    }
                }
            }
            catch (Exception ex)
            {
                // The catch also handles exceptions from indexing an empty result table in the
                // branches above. The fixed text serves as both the message and the start of the
                // detail, and the detail appends the exception message after a separator.
                string text = EmbeddedStringReader.ReadString(16126);
                this.SetMessage(EmbeddedDataReader.ReadInt32(3112), EmbeddedStringReader.ReadString(16126), EmbeddedDataReader.ReadInt32(3116) != 0, text + EmbeddedStringReader.ReadString(11615) + ex.Message);
                this.hasError = EmbeddedDataReader.ReadInt32(3120) != 0;
            }
        }
    }
}
