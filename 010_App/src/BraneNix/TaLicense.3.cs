/*
 * Assembles text blocks for the license flow by concatenating fragments read by index from
 * EmbeddedStringReader with instance fields such as appId, deviceName and branch codes, and copies
 * those fields into licenseRequest. BuildDetailText also encrypts the company licence and the
 * station and addon lists, which it serializes to JSON first. It assigns addressLine1 and
 * RazonSocial from licenceDto. BuildLicenseText and FillLicensingData read those two fields, so
 * calling BuildDetailText first makes their output match the loaded license.
 */
using System;
using System.Collections.Generic;
using BraneNix.DTO;
using App.Extensions;

namespace BraneNix
{
    public partial class TaLicense
    {
        /// <summary>
        /// Builds the main license block from a fixed sequence of fragments. Fragments 6711 and
        /// 6734 wrap each inserted value, and 6743 appears on its own between some values.
        /// Fragments 1971 and 3178 open and close the block, and BuildFooter uses the same pair.
        /// </summary>
        private string BuildLicenseText()
        {
            string Txt = "";
            // The first line carries appId, deviceName and branchCodeCurrent together. Those three
            // values appear again individually further down.
            Txt = EmbeddedStringReader.ReadString(5891) + appId + EmbeddedStringReader.ReadString(6025) + deviceName + EmbeddedStringReader.ReadString(6066) + branchCodeCurrent + EmbeddedStringReader.ReadString(6133);
            Txt += EmbeddedStringReader.ReadString(1971);
            Txt += EmbeddedStringReader.ReadString(6144);
            Txt += EmbeddedStringReader.ReadString(6223);
            Txt += EmbeddedStringReader.ReadString(6300);
            Txt += EmbeddedStringReader.ReadString(6339);
            Txt += EmbeddedStringReader.ReadString(6382);
            Txt += EmbeddedStringReader.ReadString(6423);
            Txt += EmbeddedStringReader.ReadString(6464);
            Txt += EmbeddedStringReader.ReadString(6501);
            Txt += EmbeddedStringReader.ReadString(6548);
            Txt += EmbeddedStringReader.ReadString(6593);
            Txt += EmbeddedStringReader.ReadString(6642);
            Txt = Txt + EmbeddedStringReader.ReadString(6681) + appId + EmbeddedStringReader.ReadString(6704);
            Txt = Txt + EmbeddedStringReader.ReadString(6711) + appVersion + EmbeddedStringReader.ReadString(6734);
            Txt = Txt + EmbeddedStringReader.ReadString(6711) + appName + EmbeddedStringReader.ReadString(6734);
            Txt += EmbeddedStringReader.ReadString(6743);
            Txt = Txt + EmbeddedStringReader.ReadString(6711) + branchCodeCurrent + EmbeddedStringReader.ReadString(6734);
            Txt += EmbeddedStringReader.ReadString(6743);
            Txt += EmbeddedStringReader.ReadString(6743);
            Txt = Txt + EmbeddedStringReader.ReadString(6711) + deviceName + EmbeddedStringReader.ReadString(6734);
            Txt = Txt + EmbeddedStringReader.ReadString(6711) + addressLine1 + EmbeddedStringReader.ReadString(6734);
            // RazonSocial has every occurrence of fragment 6772 replaced by fragment 6775 before
            // it is inserted. BuildDetailText applies the same substitution. A null RazonSocial
            // throws here.
            Txt = Txt + EmbeddedStringReader.ReadString(6711) + RazonSocial.Replace(EmbeddedStringReader.ReadString(6772), EmbeddedStringReader.ReadString(6775)) + EmbeddedStringReader.ReadString(6133);
            Txt += EmbeddedStringReader.ReadString(3178);
            return Txt;
        }
        /// <summary>
        /// Fills defaults from licenceDto. An empty pIdEmpresa becomes the encrypted Licencia. A
        /// null pIdEmpresa is not replaced, because the test is equality with "", so it
        /// concatenates as empty. A caller-supplied pIdEmpresa is used exactly as given, with no
        /// encryption.
        /// </summary>
        private string BuildDetailText(string pIdEmpresa = "", List<TStationDTO> pStation = null, List<TAddonsDTO> pAddon = null)
        {
            string KeyCode = "";


            if (pIdEmpresa == "")
            {
                pIdEmpresa = EncryptExtensions.EncryptTextSync(licenceDto.Licencia);
            }

            if (pStation == null)
            {
                pStation = licenceDto.Station;
            }

            if (pAddon == null)
            {
                pAddon = licenceDto.Addons;
            }
            // These assignments are side effects on fields that other builders and
            // FillLicensingData later read.
            addressLine1 = licenceDto.IdEmpresa;
            RazonSocial = licenceDto.RazonSocial;
            // Stations and addons are serialized with the same JSON argument, fragment 6780, and
            // each is encrypted separately. An empty list still produces a serialized value rather
            // than being skipped.
            string pStationModulos = EncryptExtensions.EncryptTextSync(JsonExtensions.ToJson(pStation, EmbeddedStringReader.ReadString(6780)));
            string pAddonDato = EncryptExtensions.EncryptTextSync(JsonExtensions.ToJson(pAddon, EmbeddedStringReader.ReadString(6780)));
            KeyCode = EmbeddedStringReader.ReadString(6819) + pIdEmpresa + EmbeddedStringReader.ReadString(6900) + branchCode + EmbeddedStringReader.ReadString(6929) + pStationModulos + EmbeddedStringReader.ReadString(6958) + pAddonDato + EmbeddedStringReader.ReadString(6983);
            KeyCode = KeyCode + EmbeddedStringReader.ReadString(6994) + addressLine1 + EmbeddedStringReader.ReadString(7021) + RazonSocial.Replace(EmbeddedStringReader.ReadString(6772), EmbeddedStringReader.ReadString(6775)) + EmbeddedStringReader.ReadString(6983);
            // FechaReg goes through Convert.ToDateTime and is then formatted with embedded format
            // 7087. A value that cannot be converted raises an exception and nothing is returned.
            KeyCode = KeyCode + EmbeddedStringReader.ReadString(7058) + Convert.ToDateTime(licenceDto.FechaReg).ToString(EmbeddedStringReader.ReadString(7087)) + EmbeddedStringReader.ReadString(7126) + licenceDto.LicCountry + EmbeddedStringReader.ReadString(6734);
            // The tail repeats the appId, deviceName and branchCodeCurrent trio, while the earlier
            // line uses branchCode.
            KeyCode = KeyCode + EmbeddedStringReader.ReadString(7209) + appId + EmbeddedStringReader.ReadString(6025) + deviceName + EmbeddedStringReader.ReadString(7240) + branchCodeCurrent + EmbeddedStringReader.ReadString(6772);
            return KeyCode;
        }
        /// <summary>
        /// One-line block that identifies only the app and the device.
        /// </summary>
        private string BuildPartnerText()
        {
            string KeyCode = "";

            KeyCode = EmbeddedStringReader.ReadString(7275) + appId + EmbeddedStringReader.ReadString(6025) + deviceName + EmbeddedStringReader.ReadString(6772);
            return KeyCode;
        }

        /// <summary>
        /// Uses branchCode, not branchCodeCurrent, so the header reflects the configured branch.
        /// </summary>
        private string BuildBranchHeader()
        {
            string Txt = "";

            Txt = EmbeddedStringReader.ReadString(7441);
            Txt += EmbeddedStringReader.ReadString(7492);
            Txt += EmbeddedStringReader.ReadString(7551);
            Txt += EmbeddedStringReader.ReadString(7632);
            Txt += EmbeddedStringReader.ReadString(7723);
            Txt = Txt + EmbeddedStringReader.ReadString(7770) + branchCode + EmbeddedStringReader.ReadString(6704);
            return Txt;
        }

        /// <summary>
        /// Returns a single embedded fragment unchanged.
        /// </summary>
        private string GetDefaultText()
        {
            string Txt = "";

            Txt = EmbeddedStringReader.ReadString(7809);

            return Txt;
        }

        /// <summary>
        /// The footer shares its opening and closing fragments with BuildLicenseText.
        /// </summary>
        private string BuildFooter()
        {
            string Txt = "";
            Txt = EmbeddedStringReader.ReadString(7876);
            Txt += EmbeddedStringReader.ReadString(1971);
            Txt += EmbeddedStringReader.ReadString(8014);
            Txt += EmbeddedStringReader.ReadString(8105);
            Txt += EmbeddedStringReader.ReadString(3178);

            return Txt;
        }
        /// <summary>
        /// Nine fixed fragments come first. The caller's pMensaje is then inserted, followed by the
        /// device and current branch.
        /// </summary>
        private string BuildValidationText(string pMensaje)
        {
            string Txt = "";
            Txt = EmbeddedStringReader.ReadString(8156);
            Txt += EmbeddedStringReader.ReadString(8247);
            Txt += EmbeddedStringReader.ReadString(8318);
            Txt += EmbeddedStringReader.ReadString(8395);
            Txt += EmbeddedStringReader.ReadString(8480);
            Txt += EmbeddedStringReader.ReadString(8549);
            Txt += EmbeddedStringReader.ReadString(8620);
            Txt += EmbeddedStringReader.ReadString(8683);
            Txt += EmbeddedStringReader.ReadString(8764);
            Txt = Txt + EmbeddedStringReader.ReadString(8847) + pMensaje + EmbeddedStringReader.ReadString(8922) + deviceName + EmbeddedStringReader.ReadString(6066) + branchCodeCurrent + EmbeddedStringReader.ReadString(6772);
            return Txt;
        }
        /// <summary>
        /// Pais is fetched only when it is null or empty, so a country already set on
        /// licenseRequest survives repeated calls. Every other field is overwritten on each call.
        /// KeyCode resets to empty when no argument is given. The ToUpper calls throw if
        /// companyName2, companyName or dbName is null, and their output depends on the current
        /// culture.
        /// </summary>
        private void FillLicensingData(string pKeyCode="")
        {
            if (string.IsNullOrEmpty(licenseRequest.Pais))
            {
                licenseRequest.Pais = FetchCountryStatus();
            }
            licenseRequest.CodigoAliadoComercial = companyName2.ToUpper();
            licenseRequest.IdEmpresa = addressLine1;
            licenseRequest.RazonSocial = companyName.ToUpper();
            licenseRequest.Licencia = licenseKey;
            licenseRequest.TipoDeLicencia = LicenseStatus;
            licenseRequest.PrefApp = appPrefix;
            licenseRequest.IdApp = appId;
            licenseRequest.NombreApp = appName;
            licenseRequest.Bdd = dbName.ToUpper();
            licenseRequest.GuidBdd = CompanyId;
            licenseRequest.KeyCode = pKeyCode;
            licenseRequest.InstKey = cultureCode;
            licenseRequest.CodSucu = branchCode;
            licenseRequest.NameSucu = branchName;
        }
        /// <summary>
        /// Returns a single embedded fragment, in the same style as GetDefaultText.
        /// </summary>
        private string vTxtLicSuc()
        {
            string Txt = "";
            Txt = EmbeddedStringReader.ReadString(9552);
            return Txt;
        }


    }
}
