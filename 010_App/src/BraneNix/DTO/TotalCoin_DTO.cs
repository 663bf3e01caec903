using System.Collections.Generic;
using System.Runtime.Serialization;
using BraneNix.DTO;

namespace GarnoVio.Web.TotalCoin.DTO
{
    /// <summary>
    /// Licence returned by the licensing service (TaLicense.ValidateLicense/ActivateLicense) and
    /// stored locally; TaLicense also reads it under the name TotalApp.Web.TotalCoin.DTO.
    /// </summary>
    public class TLicencia_DTO
    {
        [DataMemberAttribute(IsRequired = true)]
        public string Licencia { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public string IdEmpresa { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public string RazonSocial { get; set; }
        [DataMemberAttribute(IsRequired = false)]
        public string FechaReg { get; set; }
        [DataMemberAttribute(IsRequired = false)]
        public string FechaVenc { get; set; }
        [DataMemberAttribute(IsRequired = false)]
        public bool IsDemo { get; set; }
        [DataMemberAttribute(IsRequired = false)]
        public string LicCountry { get; set; }
        [DataMemberAttribute(IsRequired = false)]
        public List<TStationDTO> Station { get; set; }
        [DataMemberAttribute(IsRequired = false)]
        public List<TAddonsDTO> Addons { get; set; }
    }

    /// <summary>
    /// Licensing request sent to the service, filled by TaLicense.FillLicensingData.
    /// </summary>
    public class TLicenciamiento_DTO
    {
        public string Pais { get; set; }
        public string CodigoAliadoComercial { get; set; }
        public string IdEmpresa { get; set; }
        public string RazonSocial { get; set; }
        public string Licencia { get; set; }
        public int TipoDeLicencia { get; set; }
        public string PrefApp { get; set; }
        public string IdApp { get; set; }
        public string NombreApp { get; set; }
        public string Bdd { get; set; }
        public string GuidBdd { get; set; }
        public string KeyCode { get; set; }
        public string InstKey { get; set; }
        public string CodSucu { get; set; }
        public string NameSucu { get; set; }
    }

    /// <summary>
    /// One station and its status, as posted by PostStationDetail/PutStationDetail.
    /// </summary>
    public class TStationDetail_DTO
    {
        [DataMemberAttribute(IsRequired = true)]
        public string StationCode { get; set; }
        [DataMemberAttribute(IsRequired = true)]
        public int Status { get; set; }
    }

    /// <summary>
    /// Station registration request: the licence, the app and its stations.
    /// </summary>
    public class TRegStationDetail_DTO
    {
        public string License { get; set; }
        public string IdApp { get; set; }
        public List<TStationDetail_DTO> StationDetail { get; set; }
    }

    /// <summary>
    /// Store data returned for a licence (TaLicense.TaData).
    /// </summary>
    public class TSimplitStore_DTO
    {
        public string Data { get; set; }
    }
}
