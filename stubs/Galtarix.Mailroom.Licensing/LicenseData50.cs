// Stand-in for LicenseData50 of the maker's licensing library Galtarix.Mailroom.Licensing: the
// licence facts a program hands to its OEM licence object (Galtarix.OEM.Licensing.SetLicense),
// read from a licence provider or from the designer's registry licence.
using System;
using System.Globalization;
using Galtarix.Transformation.Product;

namespace Galtarix.Mailroom.Licensing
{
    public class LicenseData50
    {
        public string DongleNumber = string.Empty;
        /// <summary>Expiry date as yyyy-MM-dd; empty for a licence without a limit.</summary>
        public string Expires = string.Empty;
        public LicenseType LicType = LicenseType.LicenseNone;

        public bool LocA2iAField;
        public bool LocA2iACheck;
        public bool LocA2iADocument;
        public bool LocTable;
        public bool LocLineItemMatching;
        public bool ArabicOcr;
        public bool ModuleDocumentReview;
        public bool KtmForForms;

        public DateTime ExpirationDate()
        {
            return DateTime.Parse(Expires, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Reads the licence facts from an initialized provider. Any provider failure gives null and
        /// its message.
        /// </summary>
        public static LicenseData50 GetInitializedInstance(ILicenseProvider provider, out string errorMessage)
        {
            errorMessage = string.Empty;
            var data = new LicenseData50();
            try
            {
                data.DongleNumber = provider.GetSerialNumber();
                string expires;
                if (provider.GetLicenseExpiration(out expires)) data.Expires = expires;
                data.LicType = provider.IsEvaluationMode() ? LicenseType.LicenseEvaluation : LicenseType.LicensePermanent;
                data.LocA2iAField = HasVolume(provider, LicenseData.LICID_CURSIVE_FIELD_RECOGNITION);
                data.LocA2iACheck = HasVolume(provider, LicenseData.LICID_CHECK_RECOGNITION);
                data.LocTable = HasVolume(provider, LicenseData.LICID_TABLE) || HasVolume(provider, LicenseData.LICID_INVOICE_ADD_ON);
                data.LocLineItemMatching = HasVolume(provider, LicenseData.LICID_LINE_ITEM_MATCHING);
                data.ModuleDocumentReview = provider.CheckFeatureLicense(LicenseData.LICID_KEYING_MODULES);
                data.KtmForForms = provider.CheckFeatureLicense(LicenseData.LICID_KTM_FOR_FORMS);
            }
            catch (Exception ex)
            {
                errorMessage = ex.Message;
                return null;
            }
            return data;
        }

        private static bool HasVolume(ILicenseProvider provider, int id)
        {
            return provider.VolumeLicenseExists(id) && provider.GetVolume(id) > 0;
        }
    }
}
