// Stand-in for the maker's OEM library Galtarix.OEM (not in this tree): the OEM interfaces that every program's
// start asks, OEMInfo, which loads the product's OEM assembly from a folder, and the licence object (no licence data: expired).
using System;
using System.Globalization;
using Galtarix.Mailroom.Licensing;
using TransformationLicensing = Galtarix.Transformation.Licensing;

namespace Galtarix.OEM
{
    /// <summary>
    /// The licence a program has loaded: from the licence server or dongle, or from the designer's
    /// registry licence. Without one the licence is expired.
    /// </summary>
    public class Licensing
    {
        private LicenseData50 _licenseData;

        public void SetLicense(LicenseData50 licenseData)
        {
            _licenseData = licenseData;
        }

        /// <summary>
        /// True without licence data, for a licence of no type, and after the expiry day; a licence
        /// without an expiry date does not expire. The start (False) and the checks while working
        /// (True) get the same answer.
        /// </summary>
        public bool IsExpired(bool whileWorking)
        {
            if (_licenseData == null || _licenseData.LicType == LicenseType.LicenseNone) return true;
            if (string.IsNullOrEmpty(_licenseData.Expires)) return false;

            DateTime expires;
            if (!DateTime.TryParse(_licenseData.Expires, CultureInfo.InvariantCulture, DateTimeStyles.None, out expires)) return true;
            return expires.Date < DateTime.Today;
        }

        /// <summary>The dongle number of the loaded licence, empty without one.</summary>
        public string HardwareKey
        {
            get { return _licenseData == null ? string.Empty : _licenseData.DongleNumber ?? string.Empty; }
        }

        public string GetLicenseError(LicenseError error)
        {
            return TransformationLicensing.Licensing.GetLicenseError(ToTransformationError(error));
        }

        private static TransformationLicensing.LicenseError ToTransformationError(LicenseError error)
        {
            switch (error)
            {
                case LicenseError.Image: return TransformationLicensing.LicenseError.License_Image;
                case LicenseError.Project: return TransformationLicensing.LicenseError.License_Project;
                case LicenseError.XDoc: return TransformationLicensing.LicenseError.License_XDoc;
                case LicenseError.RecSearch: return TransformationLicensing.LicenseError.License_RecSearch;
                case LicenseError.Script: return TransformationLicensing.LicenseError.License_Script;
                case LicenseError.Intelligent_Indexing:
                default: return TransformationLicensing.LicenseError.License_IntelligentIndexing;
            }
        }
    }
}
