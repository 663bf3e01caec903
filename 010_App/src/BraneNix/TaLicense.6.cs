/*
 * Both public methods branch on IsEnabled. When it is true, they set a message, store the
 * commercial-partner code or the key code, and then call verification or activation. When it is
 * false, they only set a message that includes a string read from embedded data.
 */
using Newtonsoft.Json;
using App.Extensions;

namespace BraneNix
{
    public partial class TaLicense
    {
        public void PostLicenseTa(string codigoAliadoComercial)
        {
            if (IsEnabled)
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1576), string.Empty, EmbeddedDataReader.ReadInt32(1580) != 0, string.Empty);
                SetCompanyName(codigoAliadoComercial);
                LicenseStatus = EmbeddedDataReader.ReadInt32(1584);
                // VerifyLicense runs only when ActivationState equals an embedded value, and
                // LicenseStatus is assigned before this check.
                if (ActivationState == EmbeddedDataReader.ReadInt32(1588))
                {
                    VerifyLicense();
                }
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1592), EmbeddedStringReader.ReadString(12420), EmbeddedDataReader.ReadInt32(1596) != 0, string.Empty);
            }
        }

        public void PostKeyCode(string KeyCode, string codigoAliadoComercial = "")
        {
            if (IsEnabled)
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1600), string.Empty, EmbeddedDataReader.ReadInt32(1604) != 0, string.Empty);
                SetRegion(KeyCode);
                // Because the parameter defaults to an empty string, an omitted or empty partner
                // code leaves the company name untouched.
                if (codigoAliadoComercial != string.Empty)
                    SetCompanyName(codigoAliadoComercial);
                ActivateLicense();
            }
            else
            {
                SetMessage(EmbeddedDataReader.ReadInt32(1608), EmbeddedStringReader.ReadString(12420), EmbeddedDataReader.ReadInt32(1612) != 0, string.Empty);
            }
        }
    }
}
