/*
 * Maps a version blocking code to the Burn engine Result returned for it. Only
 * VersionIsAlreadyInstalled becomes Ignore; the other version blocks, None and any unlisted code
 * all become Error.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Blockers
{
    public static class ConvertBlockToInstallerResult
    {
        public static Result Convert(this BlockingCode blockingCode)
        {
            switch (blockingCode)
            {
                case BlockingCode.HigherVersionAlreadyInstalled:
                    return Result.Error;
                case BlockingCode.MinimumRequiredVersionNotMet:
                    return Result.Error;
                case BlockingCode.VersionIsAlreadyInstalled:
                    return Result.Ignore;
                case BlockingCode.None:
                default:
                    return Result.Error;
            }
        }
    }
}
