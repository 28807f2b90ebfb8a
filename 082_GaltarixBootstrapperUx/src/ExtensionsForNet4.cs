/*
 * Adds Guid and Version parsing as string extension methods. The TryParse overloads catch any
 * exception from the constructor and return false with a default value, while ParseGuid lets the
 * exception propagate.
 */
using System;
using System.Linq;

namespace Galtarix.Bootstrapper.Ux
{
    /// <summary>
    /// Offers extensions from higher .net frameworks, since SFX archives are created with .net4, where these extensions are missing.
    /// </summary>
    public static class ExtensionsForNet4
    {
        public static bool TryParse(this string input, out Guid resultingGuid)
        {
            try
            {
                resultingGuid = new Guid(input);
                return true;
            }
            catch (Exception)
            {
                // On failure the out value is Guid.Empty, so callers must check the returned bool.
                resultingGuid = Guid.Empty;
                return false;
            }
        }

        public static Guid ParseGuid(this string input)
        {
            return new Guid(input);
        }

        public static bool TryParse(this string input, out Version resultingVersion)
        {
            try
            {
                resultingVersion = new Version(input);
                return true;
            }
            catch (Exception)
            {
                // On failure this is version 0.0, not null.
                resultingVersion = new Version();
                return false;
            }
        }
    }
}
