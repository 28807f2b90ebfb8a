/*
 * Runs a silent installation synchronously. Run creates an unsignalled event and hands it to
 * StartupBurnEngineWorkflow. It then blocks the calling thread until the workflow signals
 * completion, and disposes the event afterwards.
 */
using System.Threading;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public class SilentInstallationRunner
    {
        private ManualResetEvent _burnRunComplete;
        public SilentInstallationRunner(SilentInstallation silentInstallation)
        {
            SilentInstallation = silentInstallation;
        }

        protected SilentInstallation SilentInstallation { get; set; }

        public void Run()
        {
            _burnRunComplete = new ManualResetEvent(false);
            SilentInstallation.StartupBurnEngineWorkflow(_burnRunComplete);
             _burnRunComplete.WaitOne();
            _burnRunComplete.Dispose();
        }
    }
}
