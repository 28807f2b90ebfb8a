/*
 * Turns a version string into a Version, keeping only the first four dot-separated parts because
 * Version holds at most four components; for example "7.5.0.12.3" becomes 7.5.0.12.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using System;
    using System.Collections.Generic;
    using System.Linq;

    internal static class ProductVersionParser
    {
        public static Version ParseVersionString(string totalAgilityVersion)
        {
            string possiblyTruncatedVersion;

            if (totalAgilityVersion.Split('.').Length > 4)
            {
                possiblyTruncatedVersion = new List<string>(totalAgilityVersion.Split('.')).GetRange(0, 4).Aggregate((a, b) => a + "." + b);
            }
            else
            {
                possiblyTruncatedVersion = totalAgilityVersion;
            }
            
            return Version.Parse(possiblyTruncatedVersion);
        }
    }
}
