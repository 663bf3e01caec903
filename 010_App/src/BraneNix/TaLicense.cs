/*
 * Holds license and connection state for a client application and sets it up from a connection
 * array and an API key. The constructor prepares a web request to licenseUrl, then loads or
 * creates a JSON settings file whose log flag feeds loggingEnabled. It then checks the connection
 * array and the key and stores the database credentials. Depending on the offline flag, it runs
 * three built texts against the database. Failures go to SetMessage and hasError; callers read
 * hasError as IsClose. TestConnection later sends the request prepared by the constructor.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Collections.Generic;
using Newtonsoft.Json;
using App.Extensions;
using GarnoVio.Web.TotalCoin.DTO;
using BraneNix.DAL;
using BraneNix.DTO;

namespace BraneNix
{
  public partial class TaLicense
  {
    private readonly string ServiceUrl = EmbeddedStringReader.ReadString(17387);
    private readonly string authHeaderName = EmbeddedStringReader.ReadString(17490);
    private string licenseUrl = EmbeddedStringReader.ReadString(17589);
    /// <summary>
    /// Created once in the constructor from licenseUrl with a stored timeout; TestConnection sends
    /// it.
    /// </summary>
    private WebRequest licenseRequest2;
    private readonly string logSource = EmbeddedStringReader.ReadString(17666);
    private readonly string tokenHeaderName = EmbeddedStringReader.ReadString(17711);
    private readonly string DefaultMessage = EmbeddedStringReader.ReadString(17742);
    /// <summary>
    /// Receives the raw ApiKey only after the constructor's key check passes.
    /// </summary>
    private string AccessToken = "";
    private string dbServer = "";
    private string dbName = "";
    private string dbUser = "";
    private string dbPassword = "";
    private string productCode = "";
    private string appVersion = "";
    private string appId = "";
    private string appName = "";
    private string licenseKey = "";
    private string branchCode = "";
    private string branchName = "";
    private string companyName = "";
    private string companyName2 = "";
    private string addressLine1 = "";
    private int LicenseStatus = EmbeddedDataReader.ReadInt32(3768);
    private string appPrefix = "";
    private string licenseKey2 = "";
    private string CompanyId = "";
    private string cultureCode = "";
    private string branchCodeCurrent = "";
    private string deviceName = "";
    private string clientCode = "";
    private string LicenseKey = "";
    private string cachedLicense = "";
    /// <summary>
    /// Backing value for Error; only internal code can change it.
    /// </summary>
    private int ActivationState = EmbeddedDataReader.ReadInt32(3772);
    private string lastMessage = "";
    /// <summary>
    /// Boolean fields like this one read a stored integer and treat any nonzero value as true.
    /// </summary>
    private bool loggingEnabled = EmbeddedDataReader.ReadInt32(3776) != 0;
    private bool offlineMode = EmbeddedDataReader.ReadInt32(3780) != 0;
    private int licenseDays = EmbeddedDataReader.ReadInt32(3784);
    private DateTime expirationDate;
    private bool isDemo = EmbeddedDataReader.ReadInt32(3788) != 0;
    private bool hasError = EmbeddedDataReader.ReadInt32(3792) != 0;
    private bool canPutVersion = EmbeddedDataReader.ReadInt32(3796) != 0;
    private bool feAvailable = EmbeddedDataReader.ReadInt32(3800) != 0;
    private string feValue = "";
    private string storeData = "";
    private string countryName = "";
    /// <summary>
    /// The two DTOs, the DAL and branches stay null unless the constructor gets past the key check.
    /// </summary>
    private TLicencia_DTO licenceDto;
    private TLicenciamiento_DTO licenseRequest;
    private TBase_ExecScript_DAL execScriptDal;
    private List<TSucursalDTO> branches;
    private bool IsEnabled = EmbeddedDataReader.ReadInt32(3804) != 0;
    private bool isRegistered = EmbeddedDataReader.ReadInt32(3808) != 0;
    private string sessionToken;
    private string issuedDate;
    private bool isValidated = EmbeddedDataReader.ReadInt32(3812) != 0;
    private bool checkRemote = EmbeddedDataReader.ReadInt32(3816) != 0;
    private bool isSuspended = EmbeddedDataReader.ReadInt32(3820) != 0;
    private int gracePeriodDays = EmbeddedDataReader.ReadInt32(3824);
    /// <summary>
    /// Location of the JSON settings file that the constructor either writes or reads.
    /// </summary>
    private string licenseFilePath = EmbeddedStringReader.ReadString(18006);
    private bool isOfflineEnabled = EmbeddedDataReader.ReadInt32(3828) != 0;
    private DateTime registrationDate;
    private string licenseCountry = "";

    public int Error
    {
      get
      {
        return this.ActivationState;
      }
      internal set
      {
        this.ActivationState = value;
      }
    }

    public string Mensaje
    {
      get
      {
        return this.lastMessage;
      }
      internal set
      {
        this.lastMessage = value;
      }
    }

    public string Licencia
    {
      get
      {
        return this.cachedLicense;
      }
      internal set
      {
        this.cachedLicense = value;
      }
    }

    public int DiasLicencia
    {
      get
      {
        return this.licenseDays;
      }
      internal set
      {
        this.licenseDays = value;
      }
    }

    public DateTime FechaVenc
    {
      get
      {
        return this.expirationDate;
      }
      internal set
      {
        this.expirationDate = value;
      }
    }

    public DateTime FechaReg
    {
      get
      {
        return this.registrationDate;
      }
      internal set
      {
        this.registrationDate = value;
      }
    }

    public bool IsDemo
    {
      get
      {
        return this.isDemo;
      }
      internal set
      {
        this.isDemo = value;
      }
    }

    public string RazonSocial
    {
      get
      {
        return this.companyName;
      }
      internal set
      {
        this.companyName = value;
      }
    }

    public string TaData
    {
      get
      {
        return this.storeData;
      }
      internal set
      {
        this.storeData = value;
      }
    }

    public string Country
    {
      get
      {
        return this.countryName;
      }
      internal set
      {
        this.countryName = value;
      }
    }

    /// <summary>
    /// Exposes hasError, which the constructor sets when the connection array check fails or the
    /// database command gate fails.
    /// </summary>
    public bool IsClose
    {
      get
      {
        return this.hasError;
      }
      internal set
      {
        this.hasError = value;
      }
    }

    /// <summary>
    /// CodSucu and NameSucu are set to empty strings first thing in the constructor, so they are
    /// not null after construction.
    /// </summary>
    public string CodSucu
    {
      get;
      internal set;
    }

    public string NameSucu
    {
      get;
      internal set;
    }

    public int StationQty
    {
      get;
      internal set;
    }

    /// <summary>
    /// StationList and Addons are created only after the key check passes; an early return leaves
    /// them null.
    /// </summary>
    public List<TStationDTO> StationList
    {
      get;
      internal set;
    }

    public List<TAddonsDTO> Addons
    {
      get;
      internal set;
    }

    public bool HashKey
    {
      get;
      internal set;
    }

    public string LicCountry
    {
      get
      {
        return this.licenseCountry;
      }
      internal set
      {
        this.licenseCountry = value;
      }
    }

    public TaLicense(string[] DatosConex, string ApiKey, string HashKey = "", bool isOffline = false)
    {
      this.CodSucu = "";
      this.NameSucu = "";
      this.StationQty = EmbeddedDataReader.ReadInt32(3832);
      this.HashKey = EmbeddedDataReader.ReadInt32(3836) != 0;
      // Assigned before the try block, so the caller's offline choice holds even if settings
      // loading fails; later it decides whether the database scripts run.
      this.offlineMode = isOffline;
      try
      {
        this.loggingEnabled = EmbeddedDataReader.ReadInt32(3840) != 0;
        this.licenseRequest2 = WebRequest.Create(this.licenseUrl);
        // WebRequest.Timeout is in milliseconds.
        this.licenseRequest2.Timeout = EmbeddedDataReader.ReadInt32(3844);
        TAJsonConfig obj = new TAJsonConfig();
        bool exists = File.Exists(this.licenseFilePath);
        // The file's existence is compared with a stored value. One branch creates the file and
        // writes a serialized TAJsonConfig that carries the current log flag. The other branch
        // reads the existing file, so its log flag overrides the default set just above.
        if ((exists ? 1 : 0) == EmbeddedDataReader.ReadInt32(3848))
        {
          using (FileStream stream = File.Create(this.licenseFilePath))
          {
            obj.log = this.loggingEnabled;
            byte[] bytes = new UTF8Encoding(EmbeddedDataReader.ReadInt32(3852) != 0).GetBytes(JsonConvert.SerializeObject(obj));
            stream.Write(bytes, EmbeddedDataReader.ReadInt32(3856), bytes.Length);
          }
        }
        else
        {
          string json = File.ReadAllText(this.licenseFilePath);
          obj = JsonConvert.DeserializeObject<TAJsonConfig>(json);
          this.loggingEnabled = obj.log;
        }
      }
      catch (Exception)
      {
        Logger.Write(this.logSource, EmbeddedStringReader.ReadString(18051), EmbeddedDataReader.ReadInt32(3860) != 0, "", EmbeddedStringReader.ReadString(124));
      }
      // The result of comparing the array length with a stored count is checked against another
      // stored value. The matching branch only records a message and hasError, and it leaves the
      // credential fields empty.
      if ((DatosConex.Length == EmbeddedDataReader.ReadInt32(3864) ? 1 : 0) == EmbeddedDataReader.ReadInt32(3868))
      {
        this.SetMessage(EmbeddedDataReader.ReadInt32(3872), EmbeddedStringReader.ReadString(18148), EmbeddedDataReader.ReadInt32(3876) != 0, "");
        this.hasError = EmbeddedDataReader.ReadInt32(3880) != 0;
      }
      else
      {
        // ValidateInput checks ApiKey. When the guard reports false, the constructor stops here,
        // and every field set below keeps its default.
        if (ArgumentGuard.IsFalse(this.ValidateInput(ApiKey, EmbeddedStringReader.ReadString(18300), EmbeddedDataReader.ReadInt32(3884), "")))
          return;
        this.AccessToken = ApiKey;
        this.SetUserName(ApiKey);
        this.licenceDto = new TLicencia_DTO();
        this.execScriptDal = new TBase_ExecScript_DAL();
        this.licenseRequest = new TLicenciamiento_DTO();
        this.StationList = new List<TStationDTO>();
        this.Addons = new List<TAddonsDTO>();
        // The four credentials are picked from DatosConex at stored indices. dbName is
        // upper-cased, so "ventas" is stored as "VENTAS" and passed that way to every DAL call.
        this.dbServer = DatosConex[EmbeddedDataReader.ReadInt32(3888)].ToString();
        this.dbUser = DatosConex[EmbeddedDataReader.ReadInt32(3892)].ToString();
        this.dbPassword = DatosConex[EmbeddedDataReader.ReadInt32(3896)].ToString();
        this.dbName = DatosConex[EmbeddedDataReader.ReadInt32(3900)].ToString().ToUpper();
        // The database work runs only when offlineMode matches the stored value.
        if ((this.offlineMode ? 1 : 0) == EmbeddedDataReader.ReadInt32(3904))
        {
          // ExecuteCommand with the credentials acts as a gate. When it returns true, the three
          // built texts run in this order, and their ExecuteCommandCount results are ignored.
          if (this.execScriptDal.ExecuteCommand(this.dbServer, this.dbName, this.dbUser, this.dbPassword))
          {
            this.execScriptDal.ExecuteCommandCount(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildTermsText(), EmbeddedDataReader.ReadInt32(3908) != 0);
            this.execScriptDal.ExecuteCommandCount(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildContactText(), EmbeddedDataReader.ReadInt32(3912) != 0);
            this.execScriptDal.ExecuteCommandCount(this.dbServer, this.dbName, this.dbUser, this.dbPassword, this.BuildPrivacyText(), EmbeddedDataReader.ReadInt32(3916) != 0);
          }
          else
          {
            // The gate failed, so the message is recorded and hasError is set. The three texts are
            // not run.
            this.SetMessage(EmbeddedDataReader.ReadInt32(3920), EmbeddedStringReader.ReadString(9210), EmbeddedDataReader.ReadInt32(3924) != 0, "");
            this.hasError = EmbeddedDataReader.ReadInt32(3928) != 0;
          }
        }
      }
    }

    /// <summary>
    /// Reports whether the license endpoint answers, using the request built in the constructor.
    /// The return values for success and failure both come from stored data.
    /// </summary>
    private bool TestConnection(bool showDetails = true)
    {
      Logger.Write(this.logSource, EmbeddedStringReader.ReadString(105), EmbeddedDataReader.ReadInt32(48) != 0, "", EmbeddedStringReader.ReadString(124));
      // Logs the current logging flag and the showDetails argument before any network call.
      Logger.Write(this.logSource, string.Concat(EmbeddedStringReader.ReadString(133), Convert.ToString(this.loggingEnabled), EmbeddedStringReader.ReadString(160), Convert.ToString(showDetails)), EmbeddedDataReader.ReadInt32(52) != 0, "", EmbeddedStringReader.ReadString(124));
      try
      {
        if (showDetails)
        {
          Logger.Write(this.logSource, EmbeddedStringReader.ReadString(163), EmbeddedDataReader.ReadInt32(56) != 0, "", EmbeddedStringReader.ReadString(124));
          Logger.Write(this.logSource, EmbeddedStringReader.ReadString(220), EmbeddedDataReader.ReadInt32(60) != 0, "", EmbeddedStringReader.ReadString(124));
        }
        // Only reaching the endpoint matters here: the response is closed at once and its body is
        // never read.
        WebResponse response = this.licenseRequest2.GetResponse();
        response.Close();
      }
      catch (WebException ex)
      {
        if (showDetails)
        {
          Logger.Write(this.logSource, EmbeddedStringReader.ReadString(307), EmbeddedDataReader.ReadInt32(64) != 0, "", EmbeddedStringReader.ReadString(124));
          Logger.Write(this.logSource, EmbeddedStringReader.ReadString(220), EmbeddedDataReader.ReadInt32(68) != 0, "", EmbeddedStringReader.ReadString(124));
          // The exception message is logged only when showDetails is true; otherwise the failure
          // returns silently.
          Logger.Write(this.logSource, string.Concat(EmbeddedStringReader.ReadString(340), ex.Message), EmbeddedDataReader.ReadInt32(72) != 0, "", EmbeddedStringReader.ReadString(124));
        }
        return EmbeddedDataReader.ReadInt32(76) != 0;
      }
      // Success is logged only when the logging flag from the settings file or the stored default
      // is on.
      if (this.loggingEnabled)
        Logger.Write(this.logSource, EmbeddedStringReader.ReadString(355), EmbeddedDataReader.ReadInt32(80) != 0, "", EmbeddedStringReader.ReadString(124));
      return EmbeddedDataReader.ReadInt32(84) != 0;
    }
  }
}
