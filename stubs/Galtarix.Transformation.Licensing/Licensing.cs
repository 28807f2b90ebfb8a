// Stand-in for the maker's licensing library Galtarix.Transformation.Licensing (not in this tree): the message shown
// when a component licence cannot be activated.
namespace Galtarix.Transformation.Licensing
{
    /// <summary>
    /// The engine components whose licence a program activates at its start.
    /// </summary>
    public enum LicenseError
    {
        License_Image,
        License_Project,
        License_XDoc,
        License_FR,
        License_PageRecogn,
        License_ZoneRecogn,
        License_RecSearch,
        License_Script,
        License_IntelligentIndexing
    }

    /// <summary>
    /// The message shown beside the exception when activating a component licence fails.
    /// </summary>
    public static class Licensing
    {
        public static string GetLicenseError(LicenseError error)
        {
            return string.Format("The licence of the {0} could not be activated. The program cannot start without it.", ComponentName(error));
        }

        private static string ComponentName(LicenseError error)
        {
            switch (error)
            {
                case LicenseError.License_Image: return "image component";
                case LicenseError.License_Project: return "project component";
                case LicenseError.License_XDoc: return "document component";
                case LicenseError.License_FR: return "OCR engine";
                case LicenseError.License_PageRecogn: return "page recognition component";
                case LicenseError.License_ZoneRecogn: return "zone recognition component";
                case LicenseError.License_RecSearch: return "record search component";
                case LicenseError.License_Script: return "script component";
                case LicenseError.License_IntelligentIndexing: return "intelligent indexing component";
                default: return error.ToString();
            }
        }
    }
}
