/*
 * Turns a dotted product version string into a Version, throwing on null or blank input.
 */
using System;
using System.Linq;

namespace Galtarix.Capture.Backend.Extensions
{
    internal static class ProductVersionConverter
    {
        internal static Version ToVersion(this string productVersion)
        {
            if (productVersion == null)
                throw new ArgumentNullException(nameof(productVersion));

            if (string.IsNullOrWhiteSpace(productVersion))
                throw new ArgumentException(nameof(productVersion));

            var version = productVersion
            .Split('.')
            .Take(4)
            .Select(int.Parse)
            .ToArray();

            return new Version(String.Join(".", version));
        }
    }
}
