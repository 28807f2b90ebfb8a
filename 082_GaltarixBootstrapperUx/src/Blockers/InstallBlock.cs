/*
 * Carries the reason text for refusing an install or uninstall, plus a BlockingCode. The
 * one-argument constructor leaves the code at None, which ConvertBlockToInstallerResult turns into
 * Error.
 */
namespace Galtarix.Bootstrapper.Ux.Blockers
{
    public class InstallBlock
    {
        public InstallBlock(string blockReason)
        {
            this.BlockingReason = blockReason;
            this.BlockingCode = BlockingCode.None;
        }

        public InstallBlock(string blockReason, BlockingCode blockingCode)
        {
            this.BlockingReason = blockReason;
            this.BlockingCode = blockingCode;
        }

        public BlockingCode BlockingCode
        {
            get;
            private set;
        }

        public string BlockingReason
        {
            get;
            private set;
        }
    }
}
