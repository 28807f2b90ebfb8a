/*
 * Formats a Version for display by dropping a trailing zero build and revision.
 */
using System;

namespace Galtarix.Bootstrapper.Ux.Converter
{
    public class VersionToDisplayVersion
    {
        public static string ConvertToDisplay(Version version)
        {
            if(version.Build == 0 && version.Revision == 0)
            {
                return string.Format("{0}.{1}", version.Major, version.Minor);
            }
            if (version.Revision == 0)
                return string.Format("{0}.{1}.{2}", version.Major, version.Minor, version.Build);
            return version.ToString();
        }
    }
}
