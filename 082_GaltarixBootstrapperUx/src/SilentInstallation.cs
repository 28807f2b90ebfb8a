/*
 * Drives the detect, plan and apply phases without a UI by chaining the InstallerModel completion
 * events. Each handler checks InstallBlocks. If a block is present, it ends the run; otherwise it
 * starts the next phase. Every exit goes through QuitSilentInstaller, which stores a Result in
 * CurrentState.BundleExecutionResult and then sets the event passed to StartupBurnEngineWorkflow.
 * That method must therefore run before any phase completes. Dispose detaches the handlers and
 * disposes the InstallerModel, so this class owns the model it is given.
 */
using System;
using System.Threading;
using Galtarix.Bootstrapper.Ux.Blockers;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public class SilentInstallation : IDisposable
    {
        private readonly InstallerModel _installerModel;
        /// <summary>
        /// Assigned in StartupBurnEngineWorkflow and null before that; setting it releases whoever
        /// waits for the silent run to end.
        /// </summary>
        private ManualResetEvent _burnRunComplete;

        public SilentInstallation(InstallerModel model, ILogger logger)
        {
            _installerModel = model;
            Logger = logger;
            // Subscribing here means the handlers are live from construction until Dispose.
            _installerModel.DetectComplete += OnDetectComplete;
            _installerModel.PlanComplete += OnPlanComplete;
            _installerModel.ApplyComplete += OnApplyComplete;
        }

        public ILogger Logger { get; set; }

        public void Dispose()
        {
            _installerModel.DetectComplete -= OnDetectComplete;
            _installerModel.PlanComplete -= OnPlanComplete;
            _installerModel.ApplyComplete -= OnApplyComplete;
            _installerModel.Dispose();
        }

        public void StartupBurnEngineWorkflow(ManualResetEvent burnRunComplete)
        {
            _burnRunComplete = burnRunComplete;
            // Blocks recorded before detection, such as those from the reboot-pending and mutex
            // checks in UxBundle.Run, stop the run with Result.Error before the engine is asked to
            // detect.
            if(_installerModel.InstallBlocks.Any())
            {
                Logger.Log(LogLevel.Error, _installerModel.InstallBlocks.GetReason());
                QuitSilentInstaller(Result.Error);
                return;
            }

            Logger.Log(LogLevel.Verbose, "Silent: Start detection.");
            _installerModel.Detect();
        }

        public void OnDetectComplete(object sender, DetectCompleteEventArgs e)
        {
            Logger.Log(LogLevel.Verbose, "Silent: Complete detection phase.");
            // Adds launch-action blocks before the check below, so a mismatch between installed
            // state and requested action ends the run at this point.
            CheckBlocksByLaunchAction();
            if(_installerModel.InstallBlocks.Any())
            {
                Logger.Log(LogLevel.Error, string.Format("Silent: Error during detection phase: {0}", _installerModel.InstallBlocks.GetReason()));
                // Unlike the other exits, the result here is converted from the first block's
                // BlockingCode rather than being a fixed Result.Error.
                var result = _installerModel.InstallBlocks.GetBlock().BlockingCode.Convert();
                QuitSilentInstaller(result);
                return;
            }

            Logger.Log(
                LogLevel.Standard,
                string.Format("Silent: Detection phase was successful. Start planning phase with action = {0}.", _installerModel.GetUxLaunchAction()));
            _installerModel.Plan();
        }

        public void OnPlanComplete(object sender, PlanCompleteEventArgs e)
        {
            Logger.Log(LogLevel.Verbose, "Silent: Complete planning phase.");
            // Any block present after planning ends the run with Result.Error, and apply is never
            // started.
            if (_installerModel.InstallBlocks.Any())
            {
                Logger.Log(LogLevel.Error, string.Format("Silent: Error during planning phase: {0}", _installerModel.InstallBlocks.GetReason()));
                QuitSilentInstaller(Result.Error);
                return;
            }

            Logger.Log(LogLevel.Standard, "Silent: Planning phase was successful. Start apply phase.");
            _installerModel.Apply();
        }

        public void OnApplyComplete(object sender, ApplyCompleteEventArgs e)
        {
            Logger.Log(LogLevel.Verbose, "Silent: Complete apply phase.");
            // e.Result is only logged; the exit result comes from
            // CurrentState.BundleExecutionResult.
            Logger.Log(LogLevel.Standard, string.Format("Silent: Application phase completed with result = {0}.", e.Result));

            QuitSilentInstaller(_installerModel.CurrentState.BundleExecutionResult);
        }

        private void CheckBlocksByLaunchAction()
        {
            // Rejects two cases. A bundle that is not installed accepts only Install; for example,
            // Uninstall is blocked without a code. An installed bundle rejects Install with
            // VersionIsAlreadyInstalled. Installed with Repair, or not installed with Install,
            // passes.
            if (!_installerModel.CurrentState.BundleIsInstalled && _installerModel.CurrentState.AdaptedLaunchAction != LaunchAction.Install)
            {
                Logger.Log(LogLevel.Error, Strings.SilentInstallation_CheckBlocksByLaunchAction_The_bundle_is_not_yet_installed__In_that_case__install_is_the_only_supported_action_);
                _installerModel.InstallBlocks.Add(new InstallBlock(Strings.SilentInstallation_CheckBlocksByLaunchAction_The_bundle_is_not_yet_installed__In_that_case__install_is_the_only_supported_action_));
                return;
            }
            if (_installerModel.CurrentState.BundleIsInstalled && _installerModel.CurrentState.AdaptedLaunchAction == LaunchAction.Install)
            {
                Logger.Log(LogLevel.Error, Strings.SilentInstallation_CheckBlocksByLaunchAction_The_bundle_is_already_installed__In_that_case___modify____repair__and__uninstall__are_the_only_supported_actions_);
                _installerModel.InstallBlocks.Add(
                    new InstallBlock(Strings.SilentInstallation_CheckBlocksByLaunchAction_The_bundle_is_already_installed__In_that_case___modify____repair__and__uninstall__are_the_only_supported_actions_, 
                    BlockingCode.VersionIsAlreadyInstalled));
            }
        }

        private void QuitSilentInstaller(Result executionResult)
        {
            // The result is stored before the event is set, so a thread released by Set reads the
            // final value.
            _installerModel.CurrentState.BundleExecutionResult = executionResult;
            _burnRunComplete.Set();
        }
    }
}
