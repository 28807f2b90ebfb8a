/*
 * Lists the reasons an install can be blocked, with None meaning no block.
 */
namespace Galtarix.Bootstrapper.Ux.Blockers
{
    public enum BlockingCode
    {
        None,
        HigherVersionAlreadyInstalled,
        VersionIsAlreadyInstalled,
        MinimumRequiredVersionNotMet
    }
}
