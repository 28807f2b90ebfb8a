/*
 * Declares the model the bootstrapper UI works through. It exposes the manifest and bundle data
 * and the engine and command wrappers, and holds a settable logger, install directory, current
 * state and install blocks. It also offers planning by launch action and a test for a relation
 * type.
 */
using Galtarix.Bootstrapper.Ux.Blockers;
using Galtarix.Bootstrapper.Ux.Registry;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.StateInfo;

namespace Galtarix.Bootstrapper.Ux.Interfaces
{
    public interface IBootstrapperModel
    {
        ILogger Logger { get; set; }
        ManifestBundle BundleInfo { get; }
        Manifest.Manifest Manifest { get; }
        BootstrapperApplication Bootstrapper { get; }
        IEngine Engine { get; }
        IUxCommand UxCommand { get; }
        string InstallDirectory { get; set; }
        CurrentState CurrentState { get; set; }
        InstallBlocks InstallBlocks { get; set; }
        void PlanWithAction(LaunchAction action);
        bool IsRunAsRelatedBundleWithRelation(RelationType relationType);
    }
}
