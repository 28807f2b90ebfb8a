/*
 * Gathers the installer's shared state behind one model: the engine and command wrappers, logger,
 * manifest, bundle info, current state and install blocks. The main constructor builds these in a
 * fixed order. The engine wrapper comes first, because the logger, the version lookup and the
 * command-line parser all use it. The manifest must be loaded before BundleInfo is taken from it,
 * and both must exist before GetCurrentBundleVersion writes the version. The command-line parser
 * runs last: it configures optional packages against the manifest, sets engine variables and
 * decides whether blocking conditions are ignored. The three-argument constructor sets only the
 * engine, command and logger, leaving every other property null.
 */
using System;
using Galtarix.Bootstrapper.Ux.Blockers;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.StateInfo;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public class BootstrapperModel : IBootstrapperModel
    {
        private const string InstallDirectoryVariable = "InstallFolder";
        private const string WixBundleVersion = "WixBundleVersion";

        public BootstrapperModel(BootstrapperApplication bootstrapperApplication)
        {
            Bootstrapper = bootstrapperApplication;
            Engine = new UxEngine(bootstrapperApplication.Engine);
            Logger = global::Galtarix.Bootstrapper.Ux.Logger.CreateLogger(Engine);
            UxCommand = new UxCommand(bootstrapperApplication.Command);
            Manifest = PayloadHelper.LoadManifest();
            BundleInfo = Manifest.Bundle;
            CurrentState = new CurrentState();
            // Starts from the action Burn was launched with; PlanWithAction later overwrites it
            // with the action actually planned.
            CurrentState.AdaptedLaunchAction = UxCommand.LaunchAction;
            InstallBlocks = new InstallBlocks();
            GetCurrentBundleVersion();

            var commandLineParser = new CommandLineParser(UxCommand.CommandLineArgs, Logger);
            commandLineParser.ConfigureOptionalPackages(Engine, Manifest);
            commandLineParser.SetBurnEngineVariables(Engine);
            InstallBlocks.IgnoreBlocks = commandLineParser.IgnoreAllBlockingConditions();
        }
        
        /// <summary>
        /// Leaves CurrentState, InstallBlocks, Manifest, BundleInfo and Bootstrapper null, so
        /// callers of this constructor must not touch those.
        /// </summary>
        public BootstrapperModel(IEngine engine, IUxCommand command, ILogger logger)
        {
            Engine = engine;
            UxCommand = command;
            Logger = logger;
        }

        public CurrentState CurrentState { get; set; }
        public InstallBlocks InstallBlocks { get; set; }
        public ILogger Logger { get; set; }
        public ManifestBundle BundleInfo { get; private set; }
        public Manifest.Manifest Manifest { get; private set; }
        public BootstrapperApplication Bootstrapper { get; private set; }
        public IEngine Engine { get; private set; }
        public IUxCommand UxCommand { get; private set; }

        public string InstallDirectory
        {
            // Backed by the engine variable "InstallFolder"; with a UxEngine the getter returns
            // null when the variable does not exist.
            get { return Engine.GetStringVariable(InstallDirectoryVariable); }
            set { Engine.SetStringVariable(InstallDirectoryVariable, value); }
        }

        /// <summary>
        /// Reads WixBundleVersion from the engine and, if it parses, stores it on BundleInfo; on
        /// failure it logs an error-level message and leaves BundleInfo.Version unchanged.
        /// </summary>
        private void GetCurrentBundleVersion()
        {
            var current = Engine.GetStringVariable(WixBundleVersion);
            Version version;
            if (!current.TryParse(out version))
            {
                Engine.Log(LogLevel.Error, string.Format("WARNING: The bundle version variable '{0}' could not be parsed.", current));
                return;
            }

            BundleInfo.Version = version;
        }

        public void PlanWithAction(LaunchAction action)
        {
            // Records the action before planning, so code that reads AdaptedLaunchAction during
            // planning sees the planned action rather than the launch action.
            CurrentState.AdaptedLaunchAction = action;
            Engine.Plan(action);
        }

        public bool IsRunAsRelatedBundleWithRelation(RelationType relationType)
        {
            return UxCommand.RelationType == relationType;
        }

        public static void LogCommand(IUxCommand command, ILogger Logger)
        {
            Logger.Log(LogLevel.Verbose, string.Format("command.LaunchAction: {0}", command.LaunchAction));
            Logger.Log(LogLevel.Verbose, string.Format("command.Display: {0}", command.Display));
            Logger.Log(LogLevel.Verbose, string.Format("command.RelationType: {0}", command.RelationType));
            Logger.Log(LogLevel.Verbose, string.Format("command.RestartType: {0}", command.RestartType));
            Logger.Log(LogLevel.Verbose, string.Format("command.ResumeType: {0}", command.ResumeType));
            // Arguments are joined with ':', so { "/quiet", "/log" } is logged as "/quiet:/log".
            Logger.Log(LogLevel.Verbose, "command.CommandLineArgs: " + string.Join(":", command.CommandLineArgs));
        }
    }
}
