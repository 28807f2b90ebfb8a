// Stand-in for clsLicenseProvider of the maker's older licensing library Galtarix.Licensing, which
// reads the licence data from the licence dongle. There is no dongle here: it always refuses and
// answers no licence data, with the reason.
using Galtarix.Mailroom.Licensing;

namespace Galtarix.Licensing
{
    public class clsLicenseProvider
    {
        public const string NoDongle = "No licence dongle was found: the licence cannot be read.";

        public LicenseData50 GetLicDataAC(string msgBoxTitle)
        {
            string errorText = string.Empty;
            return GetLicDataAC(msgBoxTitle, ref errorText);
        }

        public LicenseData50 GetLicDataAC(string msgBoxTitle, ref string errorText)
        {
            errorText = NoDongle;
            return null;
        }
    }
}
