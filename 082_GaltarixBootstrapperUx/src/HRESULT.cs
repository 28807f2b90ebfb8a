/*
 * Classifies HRESULT codes by sign: zero or positive counts as success, any negative value as
 * failure.
 */
#region

using System.Diagnostics.CodeAnalysis;

#endregion

namespace Galtarix.Bootstrapper.Ux
{
    public static class Hresult
    {
        public static bool Success(int hresult)
        {
            return hresult >= 0;
        }

        public static bool Failure(int hresult)
        {
            return !Success(hresult);
        }
    }
}
