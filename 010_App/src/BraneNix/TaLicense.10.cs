using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using App.Extensions;
using BraneNix.DTO;

namespace BraneNix
{
    /// <summary>
    /// The private steps VerificarLicencia, VerificarLicenciaOffline, ValidateLicense and
    /// PostLicense call: the device identity, the company query, and the close-out that copies the
    /// licence into the public members. None of them makes a licence valid: the terms (expiry,
    /// demo, stations) come only from the licence the licensing service returned (licenceDto) or
    /// from the offline file postLicenseOffline wrote.
    /// </summary>
    public partial class TaLicense
    {
        /// <summary>
        /// Device licence: the device identity is the physical address of the first network
        /// adapter that is up (not loopback); licenseKey stays empty when there is none, which
        /// VerificarLicencia reports as "no device identity".
        /// </summary>
        private void PrepareData()
        {
            licenseKey = "";
            try
            {
                NetworkInterface nic = NetworkInterface.GetAllNetworkInterfaces()
                    .FirstOrDefault(n => n.OperationalStatus == OperationalStatus.Up
                                      && n.NetworkInterfaceType != NetworkInterfaceType.Loopback
                                      && n.GetPhysicalAddress().GetAddressBytes().Length > 0);
                if (nic != null)
                    licenseKey = nic.GetPhysicalAddress().ToString().ToUpper();
            }
            catch (Exception ex)
            {
                if (loggingEnabled)
                    Logger.Write(logSource, ex.Message, false, "", ".txt");
            }
        }

        /// <summary>
        /// Company licence: the installation key sent with the request (InstKey) is the name of the
        /// database server instance that holds the company.
        /// </summary>
        private string BuildCompanyQuery()
        {
            return "SELECT CAST(SERVERPROPERTY('ServerName') AS VARCHAR(128))";
        }

        /// <summary>
        /// Close-out of the online check: copies the licence the service returned into the public
        /// members. FechaVenc is its expiry and DiasLicencia the whole days left (0 once expired or
        /// when no licence was returned); the enable flags follow whether a current licence is held.
        /// With MarcarEstado an expired or missing licence also sets IsClose.
        /// </summary>
        private void CloseData(int TipoLicencia, string IdApp, bool MarcarEstado)
        {
            bool current = ApplyLicenceTerms(licenceDto);
            if (MarcarEstado && !current)
                hasError = true;
        }

        /// <summary>
        /// Close-out of the offline check: reads back the licence file postLicenseOffline wrote for
        /// this key, app, branch and licence type (same name, same separator) and takes the holder
        /// from it. The file carries no expiry, so DiasLicencia stays as it is.
        /// </summary>
        private void ProcesarParametros(int TipoLicencia, string IdApp, bool MarcarEstado)
        {
            string sFilename = licenseKey + EmbeddedStringReader.ReadString(12621) + IdApp + EmbeddedStringReader.ReadString(12621) + branchCode + EmbeddedStringReader.ReadString(12621) + LicenseStatus.ToString() + EmbeddedStringReader.ReadString(12624);
            string path = AppPaths.LicenseDirectory + EmbeddedStringReader.ReadString(12616) + sFilename;
            if (!File.Exists(path))
            {
                if (MarcarEstado)
                    hasError = true;
                return;
            }
            string[] parts = File.ReadAllText(path).Split(new[] { EmbeddedStringReader.ReadString(12365) }, StringSplitOptions.None);
            if (parts.Length < 7)
            {
                if (MarcarEstado)
                    hasError = true;
                return;
            }
            clientCode = parts[0];
            branchCode = parts[2];
            sessionToken = parts[3];
            issuedDate = parts[4];
            addressLine1 = Base64Codec.DecodeBase64(parts[5]);
            RazonSocial = Base64Codec.DecodeBase64(parts[6]);
            DateTime issued;
            if (DateTime.TryParse(issuedDate, out issued))
                FechaReg = issued;
            isRegistered = true;
        }

        /// <summary>
        /// After ValidateLicense stored a newer licence: refreshes the members from it.
        /// </summary>
        private void ActualizarRegistrosLocales(int TipoDeLicencia, string IdApp, bool MarcarEstado)
        {
            CloseData(TipoDeLicencia, IdApp, MarcarEstado);
        }

        /// <summary>
        /// PostLicense with only the partner code: the request is made for the licence number the
        /// last check cached (Licencia).
        /// </summary>
        private void postlLicenciaEnLicenceNumberAsync()
        {
            if (!string.IsNullOrEmpty(cachedLicense))
                licenseKey = cachedLicense;
        }

        /// <summary>
        /// Copies a returned licence into the members; true when it is current (not expired).
        /// </summary>
        private bool ApplyLicenceTerms(GarnoVio.Web.TotalCoin.DTO.TLicencia_DTO lic)
        {
            DateTime venc = DateTime.MinValue;
            if (lic == null || string.IsNullOrEmpty(lic.Licencia)
                || !DateTime.TryParse(lic.FechaVenc, CultureInfo.InvariantCulture, DateTimeStyles.None, out venc))
            {
                DiasLicencia = 0;
                isRegistered = canPutVersion = isOfflineEnabled = false;
                return false;
            }
            DateTime reg;
            if (DateTime.TryParse(lic.FechaReg, CultureInfo.InvariantCulture, DateTimeStyles.None, out reg))
                FechaReg = reg;
            FechaVenc = venc;
            DiasLicencia = Math.Max(0, (venc.Date - DateTime.Today).Days);
            IsDemo = lic.IsDemo;
            RazonSocial = lic.RazonSocial;
            LicCountry = lic.LicCountry;
            StationList = lic.Station ?? new List<TStationDTO>();
            Addons = lic.Addons ?? new List<TAddonsDTO>();
            StationQty = StationList.Count;
            bool current = DiasLicencia > 0;
            isRegistered = canPutVersion = isOfflineEnabled = current;
            return current;
        }
    }
}
