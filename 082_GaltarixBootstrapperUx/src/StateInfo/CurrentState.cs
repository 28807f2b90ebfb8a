/*
 * Collects the live state of the bundle run: engine state, related bundles and packages, chained
 * packages, and the outcome of execution.
 */
using System.Collections.ObjectModel;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.StateInfo
{
    public class CurrentState
    {
        /// <summary>
        /// Starts in Initializing with empty collections, so callers can add entries without null
        /// checks.
        /// </summary>
        public CurrentState()
        {
            EngineState = EngineState.Initializing;
            RelatedBundles = new Collection<RelatedBundle>();
            ChainedPackages = new Collection<Package>();
            RelatedPackages = new Collection<RelatedPackage>();
        }

        public Collection<RelatedBundle> RelatedBundles { get; set; }

        public EngineState EngineState { get; set; }

        public Collection<RelatedPackage> RelatedPackages { get; set; }
        
        public bool BundleIsInstalled { get; set; }

        public LaunchAction AdaptedLaunchAction { get; set; }

        public Result BundleExecutionResult { get; set; }

        public Collection<Package> ChainedPackages { get; set; }
    }
}
