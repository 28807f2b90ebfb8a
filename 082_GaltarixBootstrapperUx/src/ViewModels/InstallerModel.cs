using System;
using System.Linq;
using System.IO;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Bootstrapper.Ux.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Galtarix.Bootstrapper.Ux.Blockers;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.Registry;
using Galtarix.Bootstrapper.Ux.StateInfo;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
    /// <summary>
    /// This class provides view an interface to the business logic it uses.
    /// </summary>
    public class InstallerModel : PropertyNotifyBase, IDisposable
    {
        public event EventHandler<DetectCompleteEventArgs> DetectComplete;
        public event EventHandler<PlanCompleteEventArgs> PlanComplete;
        public event EventHandler<ApplyCompleteEventArgs> ApplyComplete;

        protected ManualResetEvent _burnDetectionComplete = new ManualResetEvent(false);

        protected InstallerModel()
        {
        }

        /// <summary>
        /// Constructor ,  which hooks up the relevant wix events.
        /// </summary>
        /// <param name="model">Reference to the BootstrapperModel</param>
        public InstallerModel(IBootstrapperModel model)
        {
            this.ViewWindowHandle = IntPtr.Zero;
            this.InstallerWarningMessages = new List<string>();
            this.Model = model;
            model.Bootstrapper.DetectBegin += this.DetectBegin;
            model.Bootstrapper.DetectTargetMsiPackage += this.DetectTargetMsiPackage;
            model.Bootstrapper.DetectRelatedBundle += this.DetectRelatedBundle;
            model.Bootstrapper.DetectRelatedMsiPackage += this.DetectRelatedMsiPackage;
            model.Bootstrapper.DetectComplete += this.HandleDetectCompleteEvent;
            model.Bootstrapper.DetectPackageComplete += this.DetectPackageComplete;
            model.Bootstrapper.PlanBegin += this.PlanBegin;
            model.Bootstrapper.PlanRelatedBundle += this.PlanRelatedBundle;
            model.Bootstrapper.PlanPackageBegin += this.PlanPackageBegin;
            model.Bootstrapper.PlanPackageComplete += this.PlanPackageComplete;
            model.Bootstrapper.PlanComplete += this.HandlePlanCompleteEvent;
            model.Bootstrapper.ApplyBegin += this.ApplyBegin;
            model.Bootstrapper.ApplyComplete += this.HandleApplyCompleteEvent;
            model.Bootstrapper.ExecutePackageBegin += this.ExecutePackageBegin;
            model.Bootstrapper.ExecutePackageComplete += this.ExecutePackageComplete;
            model.Bootstrapper.Error += this.ExecuteError;
            model.Bootstrapper.ResolveSource += this.ResolvePackageSource;
            model.Bootstrapper.RestartRequired += RestartRequired;
            model.Bootstrapper.SystemShutdown += this.SystemShutdown;
            model.Bootstrapper.Shutdown += this.Shutdown;
            model.Bootstrapper.RegisterBegin += this.RegisterBegin;
            model.Bootstrapper.RegisterComplete += this.RegisterComplete;
            model.Bootstrapper.UnregisterBegin += this.UnregisterBegin;
            model.Bootstrapper.UnregisterComplete += this.UnregisterComplete;
        }

        public void Dispose()
        {
            //dispose of all the Burn subscriptions
            Model.Bootstrapper.DetectBegin -= this.DetectBegin;
            Model.Bootstrapper.DetectTargetMsiPackage -= this.DetectTargetMsiPackage;
            Model.Bootstrapper.DetectRelatedBundle -= this.DetectRelatedBundle;
            Model.Bootstrapper.DetectRelatedMsiPackage -= this.DetectRelatedMsiPackage;
            Model.Bootstrapper.DetectComplete -= this.HandleDetectCompleteEvent;
            Model.Bootstrapper.DetectPackageComplete -= this.DetectPackageComplete;
            Model.Bootstrapper.PlanBegin -= this.PlanBegin;
            Model.Bootstrapper.PlanRelatedBundle -= this.PlanRelatedBundle;
            Model.Bootstrapper.PlanPackageBegin -= this.PlanPackageBegin;
            Model.Bootstrapper.PlanPackageComplete -= this.PlanPackageComplete;
            Model.Bootstrapper.PlanComplete -= this.HandlePlanCompleteEvent;
            Model.Bootstrapper.ApplyBegin -= this.ApplyBegin;
            Model.Bootstrapper.ApplyComplete -= this.HandleApplyCompleteEvent;
            Model.Bootstrapper.ExecutePackageBegin -= this.ExecutePackageBegin;
            Model.Bootstrapper.ExecutePackageComplete -= this.ExecutePackageComplete;
            Model.Bootstrapper.Error -= this.ExecuteError;
            Model.Bootstrapper.ResolveSource -= this.ResolvePackageSource;
            Model.Bootstrapper.RestartRequired -= this.RestartRequired;
            Model.Bootstrapper.SystemShutdown -= this.SystemShutdown;
            Model.Bootstrapper.Shutdown -= this.Shutdown;
            Model.Bootstrapper.RegisterBegin -= this.RegisterBegin;
            Model.Bootstrapper.RegisterComplete -= this.RegisterComplete;
            Model.Bootstrapper.UnregisterBegin -= this.UnregisterBegin;
            Model.Bootstrapper.UnregisterComplete -= this.UnregisterComplete;
        }

        /// <summary>
        /// The model
        /// </summary>
        public IBootstrapperModel Model { get; private set; }

        /// <summary>
        /// List of messages describing conditions that require setup to display a warning to the user
        /// </summary>
        public List<string> InstallerWarningMessages { get; private set; }

        public IntPtr ViewWindowHandle { get; set; }

        /// <summary>
        /// Handles resolving source location for packages within the bundle
        /// </summary>
        /// <param name="sender">Engine instance</param>
        /// <param name="e">Eventargs to support bundle UX engine</param>
        void ResolvePackageSource(object sender, ResolveSourceEventArgs e)
        {
            if (!string.IsNullOrEmpty(e.LocalSource) && File.Exists(e.LocalSource))
            {
                e.Result = Result.None;
            }
            else if (!string.IsNullOrEmpty(e.DownloadSource))
            {
                e.Result = Result.Download;
            }
            else
            {
                e.Result = Result.Error;
            }
        }

        private void UnregisterComplete(object sender, UnregisterCompleteEventArgs e)
        {
            //nothing to do here 
        }

        private void UnregisterBegin(object sender, UnregisterBeginEventArgs e)
        {
            //nothing to do here 
        }

        private void RegisterComplete(object sender, RegisterCompleteEventArgs e)
        {
        }

        private void RegisterBegin(object sender, RegisterBeginEventArgs e)
        {
        }

        private void Shutdown(object sender, ShutdownEventArgs ShutdownEventArgs)
        {
            //nothing to do here
        }

        private void SystemShutdown(object sender, SystemShutdownEventArgs e)
        {
            //nothing to do here
        }

        private void RestartRequired(object sender, RestartRequiredEventArgs e)
        {
        }

        /// <summary>
        /// Fires when Planning starts
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void PlanBegin(object sender, PlanBeginEventArgs e)
        {
            // Uninstall blockers are gathered here rather than at detect, so they are rebuilt for
            // each plan. Install blockers come from CheckForBundleBlockers when detection
            // completes.
            if (Model.CurrentState.AdaptedLaunchAction == LaunchAction.Uninstall)
            {
                //find all of the installed Patches
                List<BundleRegistryInfo> AllPatches = FindInstalledRelatedBundles();

                //block if during uninstall there are patches installed. 
                var Blocker = new InstallBlockedByVersion(Model, AllPatches);
                Model.InstallBlocks.AddRange(Blocker.GetUninstallationBlocks());
            }
        }

        /// <summary>
        /// Fires during each package being detected .. i which we can modify the requested state of the package based on boostrapper state
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        private void PlanPackageBegin(object sender, PlanPackageBeginEventArgs e)
        {
            // ChainedPackages is filled by DetectPackageComplete. A package the engine plans but
            // never reported during detection is not found, and its requested state is left as the
            // engine set it.
            Package thisPackage = Model.CurrentState.ChainedPackages.FirstOrDefault(x => x.PackageId == e.PackageId);
            if (thisPackage != null)
            {
                // The manifest entry is matched on its Package id. Without one, the method returns
                // early, so the engine's default request stands and the closing verbose log line
                // is not written.
                ManifestPackage mp = Model.Manifest.Packages.FirstOrDefault(x => x.Package == e.PackageId);
                if (mp == null)
                {
                    Model.Logger.Log(LogLevel.Error, string.Format("The bundle is trying to plan package (Id = {0}) which is not in the manifest", e.PackageId));
                    return;
                }
                else
                {
                    if (Model.CurrentState.AdaptedLaunchAction == LaunchAction.Uninstall)
                    {
                        //when uninstalling, the bundle engine will try to plan all the chained packages in the bundle,
                        //but only to uninstall the non permanent ones.
                        if (!mp.Permanent.Equals("yes", StringComparison.InvariantCultureIgnoreCase))
                            e.State = RequestState.Absent;
                        else
                            e.State = RequestState.None;
                    }
                    else if (Model.CurrentState.AdaptedLaunchAction == LaunchAction.Repair)
                    {
                        // A package counts as displayed when any package option in the manifest
                        // lists its id. The match is exact and case-sensitive.
                        bool isPackageDisplayed = Model.Manifest.PackageOptions.Any(x => x.PackageIds.Any(id => string.Equals(id, e.PackageId)));
                        
                        // installed package: request a repair (permanent packages are just kept present)
                        if (thisPackage.CurrentState == PackageState.Present || thisPackage.CurrentState == PackageState.Superseded)
                            e.State = mp.IsPermanentPackage() ? RequestState.Present : RequestState.Repair;
                        
                        // displayed package that is not requested present: leave it as it is
                        else if (isPackageDisplayed && thisPackage.UxRequestedState != RequestState.Present)
                            e.State = RequestState.None;
                    }
                    else
                    {
                        //otherwise request the package its configured in UxRequestedState (which was set during detection)
                        if (thisPackage.UxRequestedState != RequestState.None)
                            e.State = thisPackage.UxRequestedState;
                    }
                }
            }
            else
            {
                DebugMode.ShowBox("Trying to plan a package which doesn't exist.");
            }

            Model.Logger.Log(LogLevel.Verbose, string.Format("Plan package Id: {0}, requested state: {1}", e.PackageId, e.State));
        }

        /// <summary>
        /// Fires after each package is planned. used for book keeping.
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void PlanPackageComplete(object sender, PlanPackageCompleteEventArgs e)
        {
            Model.Logger.Log(LogLevel.Verbose, string.Format("Planned package Id: {0}, current state: {1}, requested state: {2}, planned action: {3}, rollback action: {4}",
                                                   e.PackageId, e.State, e.Requested, e.Execute, e.Rollback));

            var detectedPackage = Model.CurrentState.ChainedPackages.FirstOrDefault(x => x.PackageId == e.PackageId);
            if (detectedPackage == null)
            {
                DebugMode.ShowBox(string.Format("planning package {0}, but it wasn't there during detection!!", e.PackageId));
            }
            else
            {
                // The planned state and action are stored on the detected package, so the UI and
                // later stages can read what planning decided for it.
                detectedPackage.PlannedState = e.Requested;
                // A state that differs from the one seen at detect only raises a debug box.
                // Planning still goes on with the engine's state.
                if (detectedPackage.CurrentState != e.State)
                {
                    DebugMode.ShowBox(String.Format("PlanPackageComplete: the package {0} was detected with state {1} but during planning seems to have state {2}", e.PackageId,
                                                    detectedPackage.CurrentState, e.State));
                }
                detectedPackage.PlannedAction = e.Execute;
            }
        }

        /// <summary>
        /// Fires during planning of each related bundle
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        public virtual void PlanRelatedBundle(object sender, PlanRelatedBundleEventArgs e)
        {
            // RelatedBundles is filled by DetectRelatedBundle, so it only holds bundles the engine
            // reported during this detect. The lookup compares the product code strings exactly.
            var RelatedBundle =
                Model.CurrentState.RelatedBundles.FirstOrDefault(x => x.ProductCode == e.BundleId);
            if (RelatedBundle != null)
            {
                // Only patch bundles strictly older than this bundle are removed. An equal or
                // newer patch, or a related bundle of any other relation type, keeps the engine's
                // request.
                if (RelatedBundle.Version < Model.BundleInfo.Version &&
                    RelatedBundle.RelationType == RelationType.Patch)
                    e.State = RequestState.Absent;
            }

            Model.Logger.Log(LogLevel.Verbose, string.Format("Planning related bundle Id: {0}, requested state: {1}", e.BundleId, e.State));
        }

        /// <summary>
        /// Fires when Planning has completed
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="planCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        protected virtual void HandlePlanCompleteEvent(object sender, PlanCompleteEventArgs planCompleteEventArgs)
        {
            // Warnings are evaluated before the status check, so they are refreshed even when
            // planning failed.
            CheckInstallationWarningConditions();

            Model.Logger.Log(LogLevel.Verbose, string.Format("Planning phase completed {0}.", Hresult.Success(planCompleteEventArgs.Status) ? "successfully" : "with errors"));

            if (Hresult.Failure(planCompleteEventArgs.Status))
            {
                // A failed plan becomes an install block, so the UI can stop setup instead of
                // going on to apply.
                Model.InstallBlocks.Add(new InstallBlock(Strings.InstallerModel_HandlePlanCompleteEvent_An_error_occurred_during_the_installation__Please_see_the_installation_log_));
            }
            // The engine state is updated before subscribers are raised, so PlanComplete handlers
            // already see PlanningComplete.
            Model.CurrentState.EngineState = EngineState.PlanningComplete;
            OnPlanComplete(sender, planCompleteEventArgs);
        }

        /// <summary>
        /// Fired after a package has been executed
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="executePackageCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        protected virtual void ExecutePackageComplete(object sender, ExecutePackageCompleteEventArgs executePackageCompleteEventArgs)
        {
            Model.Logger.Log(LogLevel.Verbose, string.Format("ExecutePackageComplete() - PackageId= {0}, Status={1}, Restart={2}", executePackageCompleteEventArgs.PackageId, executePackageCompleteEventArgs.Status, executePackageCompleteEventArgs.Restart));
        }

        /// <summary>
        /// Fires before a package exeute begins.
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void ExecutePackageBegin(object sender, ExecutePackageBeginEventArgs e)
        {
            Model.Logger.Log(LogLevel.Verbose, string.Format("ExecutePackageBegin() - PackageId= {0}, ShouldExecute={1}", e.PackageId, e.ShouldExecute));
        }

        /// <summary>
        /// Fires when enging reports an orroe. usually global. most handled in custom actions
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void ExecuteError(object sender, Microsoft.Tools.WindowsInstallerXml.Bootstrapper.ErrorEventArgs e)
        {
            Model.Logger.Log(LogLevel.Verbose, string.Format("ExecuteError() - PackageId= {0}, ErrorCode={1}, ErrorMessage={2}, ErrorType={3}, Data={4}", e.PackageId, e.ErrorCode,
                                                   e.ErrorMessage, e.ErrorType, String.Join(";", e.Data.ToArray())));
        }


        /// <summary>
        /// Fires after the entire bundle is finished executing
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void HandleApplyCompleteEvent(object sender, ApplyCompleteEventArgs e)
        {
            // The engine's result is kept on the current state before ApplyComplete is raised, so
            // handlers can act on it.
            Model.CurrentState.BundleExecutionResult = e.Result;
            Model.Logger.Log(LogLevel.Verbose, string.Format("Apply phase has completed {0}.", Hresult.Success(e.Status) ? "successfully" : "with errors"));
            Model.CurrentState.EngineState = EngineState.ApplyComplete;
            OnApplyComplete(sender, e);
        }

        /// <summary>
        /// Fires before the modify action begins. Other global events also fire before this event.
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void ApplyBegin(object sender, ApplyBeginEventArgs e)
        {
        }

        /// <summary>
        /// Fires when detect begins. When no BA actions are defined, this is simply the first call.
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="e">Event Args passed from the bundle UX engine</param>
        protected virtual void DetectBegin(object sender, DetectBeginEventArgs e)
        {
            // BundleIsInstalled is read later in HandleDetectCompleteEvent to pick the requested
            // states of optional packages, so it must be set here first.
            Model.CurrentState.BundleIsInstalled = e.Installed;
        }

        /// <summary>
        /// Fires for each bundle related to this bundle as it is detected
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="detectRelatedBundleEventArgs">Event Args passed from the bundle UX engine</param>
        protected virtual void DetectRelatedBundle(object sender, DetectRelatedBundleEventArgs detectRelatedBundleEventArgs)
        {
            Model.Logger.Log(LogLevel.Verbose, String.Format("DetectRelatedBundle() - BundleTag={0}, ProductCode={1}, Operation={2}, PerMachine={3}, RelationType={4}, Version={5}", detectRelatedBundleEventArgs.BundleTag, detectRelatedBundleEventArgs.ProductCode, detectRelatedBundleEventArgs.Operation, detectRelatedBundleEventArgs.PerMachine, detectRelatedBundleEventArgs.RelationType, detectRelatedBundleEventArgs.Version));
            var RelatedBundle = new RelatedBundle
                                    {
                                        BundleTag = detectRelatedBundleEventArgs.BundleTag,
                                        ProductCode = detectRelatedBundleEventArgs.ProductCode,
                                        Operation = detectRelatedBundleEventArgs.Operation,
                                        PerMachine = detectRelatedBundleEventArgs.PerMachine,
                                        RelationType = detectRelatedBundleEventArgs.RelationType,
                                        Version = detectRelatedBundleEventArgs.Version
                                    };
            // PlanRelatedBundle and CheckForRequiredBundles look bundles up in this list. Entries
            // are only appended here; this class never removes them.
            Model.CurrentState.RelatedBundles.Add(RelatedBundle);
        }

        /// <summary>
        /// Fires for each msi related to this bundle as it is Detected
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="detectRelatedMsiPackageEventArgs">Event Args passed from the bundle UX engine</param>
        protected virtual void DetectRelatedMsiPackage(object sender, DetectRelatedMsiPackageEventArgs detectRelatedMsiPackageEventArgs)
        {
            Model.Logger.Log(LogLevel.Verbose, String.Format("DetectRelatedMsiPackage() - Operation={0}, PackageId={1}, PerMachine={2}, ProductCode={3}, Version={4}", detectRelatedMsiPackageEventArgs.Operation, detectRelatedMsiPackageEventArgs.PackageId, detectRelatedMsiPackageEventArgs.PerMachine, detectRelatedMsiPackageEventArgs.ProductCode, detectRelatedMsiPackageEventArgs.Version));
            var RelatedPackage = new RelatedPackage
                                     {
                                         Operation = detectRelatedMsiPackageEventArgs.Operation,
                                         PackageId = detectRelatedMsiPackageEventArgs.PackageId,
                                         PerMachine = detectRelatedMsiPackageEventArgs.PerMachine,
                                         ProductCode = detectRelatedMsiPackageEventArgs.ProductCode,
                                         Version = detectRelatedMsiPackageEventArgs.Version,
                                     };

            Model.CurrentState.RelatedPackages.Add(RelatedPackage);
        }

        /// <summary>
        /// Fires each time a package completes detection
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="detectPackageCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        private void DetectPackageComplete(object sender, DetectPackageCompleteEventArgs detectPackageCompleteEventArgs)
        {
            Package detectedPackage = new Package { CurrentState = detectPackageCompleteEventArgs.State, PackageId = detectPackageCompleteEventArgs.PackageId };
            // Each detected package is recorded with its detected state. The plan handlers match
            // engine package ids against this list.
            Model.CurrentState.ChainedPackages.Add(detectedPackage);
        }

        /// <summary>
        /// Fires during detection of the msi package that is the bundle (should be once per bundle)
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="detectTargetMsiPackageEventArgs">Event Args passed from the bundle UX engine</param>
        private void DetectTargetMsiPackage(object sender, DetectTargetMsiPackageEventArgs detectTargetMsiPackageEventArgs)
        {
            Model.Logger.Log(LogLevel.Verbose, string.Format("DetectTargetMsiPackage() - PackageId={0}, ProductCode={1}, State={2}", detectTargetMsiPackageEventArgs.PackageId, detectTargetMsiPackageEventArgs.ProductCode, detectTargetMsiPackageEventArgs.State));
        }

        /// <summary>
        /// Fires when detection of the entire bundle completes
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="detectCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        protected virtual void HandleDetectCompleteEvent(object sender, DetectCompleteEventArgs detectCompleteEventArgs)
        {
            // A failed detect still runs the checks below. The error block is added next to any
            // other blocks, so the user sees all of them.
            if (Hresult.Failure(detectCompleteEventArgs.Status))
            {
                Model.InstallBlocks.Add(new InstallBlock(Strings.InstallerModel_HandleDetectCompleteEvent_An_error_occurred_during_the_installation__Please_see_the_installation_log));
            }
            // Order matters here. Blocks are collected first. Requested states of optional
            // packages must be set before their Burn variables are written from those states.
            CheckBundleInstallConditions();
            CheckForBundleBlockers();
            OptionalPackagesHandling.SetRequestedStateOfConfigurablePackages(Model.Manifest.PackageOptions, Model.CurrentState.ChainedPackages, Model.CurrentState.BundleIsInstalled);
            OptionalPackagesHandling.SetBurnVariablesValueFromOptionalPackagesState(Model.Manifest.PackageOptions, Model.CurrentState.ChainedPackages, Model.Engine);
            // The state and the wait handle are set before DetectComplete is raised, so
            // subscribers and waiting threads see detection as finished.
            Model.CurrentState.EngineState = EngineState.DetectComplete;
            // A ManualResetEvent stays signalled once set, so a thread that waits after detection
            // has already completed returns at once.
            _burnDetectionComplete.Set();
            OnDetectComplete(sender, detectCompleteEventArgs);
        }

        /// <summary>
        /// Uses an invoke to fire DetectComplete
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="detectCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        private void OnDetectComplete(object sender, DetectCompleteEventArgs detectCompleteEventArgs)
        {
            if (DetectComplete != null)
            {
                DetectComplete.Invoke(sender, detectCompleteEventArgs);
            }
        }

        /// <summary>
        /// Uses invoke to fire the PlanComplete
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="planCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        private void OnPlanComplete(object sender, PlanCompleteEventArgs planCompleteEventArgs)
        {
            if (PlanComplete != null)
            {
                PlanComplete.Invoke(sender, planCompleteEventArgs);
            }
        }
        
        /// <summary>
        /// Uses Invoke to fire ApplyComplete
        /// </summary>
        /// <param name="sender">Engine instance that raised the event</param>
        /// <param name="applyCompleteEventArgs">Event Args passed from the bundle UX engine</param>
        private void OnApplyComplete(object sender, ApplyCompleteEventArgs applyCompleteEventArgs)
        {
            if (ApplyComplete != null)
            {
                ApplyComplete.Invoke(sender, applyCompleteEventArgs);
            }
        }


        /// <summary>
        /// Performs a series of checks to see if there are conditions that would require blocking the bundle installation, beyond the normal burn/g1 install prereqs
        /// </summary>
        void CheckForBundleBlockers()
        {
            //enumerate all of the Bundles installed of this family
            List<BundleRegistryInfo> AllPatches = FindInstalledRelatedBundles();

            // Required bundles are checked for every launch action. Version blockers are only
            // checked for an install.
            CheckForRequiredBundles(AllPatches);

            //if we are installing, check to see if any installed bundle Updates would prevent this bundle from installing
            if (Model.CurrentState.AdaptedLaunchAction == LaunchAction.Install)
            {
                var Blocker = new InstallBlockedByVersion(Model, AllPatches);
                Model.InstallBlocks.AddRange(Blocker.GetInstallationBlocks());
            }
        }

        /// <summary>
        /// Checks that all required bundles as defined in the xml manifest, are installed.
        /// </summary>
        /// <param name="allPatches">List of all related patches detected installed on the machine</param>
        void CheckForRequiredBundles(List<BundleRegistryInfo> allPatches)
        {
            foreach (UxBundleDependency Dependency in
                Model.Manifest.UxBundleDependencies.Where(x => x.Required))
            {
                Guid requiredBundleId;
                // A dependency whose id is not a valid GUID is logged and skipped. It does not
                // block setup.
                if (!ExtensionsForNet4.TryParse(Dependency.BundleId, out requiredBundleId))
                {
                    Model.Logger.Log(LogLevel.Error, string.Format("The GUID '{0}' of the required bundle is not a valid guid.", Dependency.BundleId));
                    continue;
                }

                // The bundle found in the registry is matched by any of its upgrade codes, not by
                // its product code.
                BundleRegistryInfo patch = allPatches.FirstOrDefault(x => x.UpgradeCodes.Any(u => u == requiredBundleId));

                bool requiredUpgradeNotInstalled = false;
                if (patch != null)
                {
                    // A required bundle also has to be reported by the engine as a related bundle
                    // during this detect. Being in the registry alone is not enough.
                    if (Model.CurrentState.RelatedBundles.FirstOrDefault(x => x.ProductCode.ParseGuid() == patch.ProductCode) == null)
                        requiredUpgradeNotInstalled = true;
                }
                else
                {
                    requiredUpgradeNotInstalled = true;
                }

                if (requiredUpgradeNotInstalled)
                {
                    // One block is added for each missing required bundle. The log line names the
                    // bundle, but the user message does not.
                    Model.InstallBlocks.Add(new InstallBlock(string.Format(Strings.InstallerModel_CheckForRequiredBundles_A_bundle_is_missing_which_is_required_for_this_bundle_)));
                    Model.Logger.Log(LogLevel.Error, string.Format("The bundle with upgrade code '{0}' is missing, but is required for this installation.", Dependency.BundleId));
                }
            }
        }

        /// <summary>
        /// Enumerates all installed bundles of the family using GetBundlesOfFamily()
        /// Filters them down to the ones that will be affected by the current operation as defined in the current state/manifest/bundle command line switches.
        /// </summary>
        /// <returns></returns>
        protected List<BundleRegistryInfo> FindInstalledRelatedBundles()
        {
             RegistryBundleWalker ArpWalker = new RegistryBundleWalker();

            //enumerate all of the Bundles installed of this family
            return ArpWalker.FindBundlesOfFamily(Model.Manifest.UxBundleInfo.RtmBundleUpgradeCode);
        }

        /// <summary>
        /// Evaluates conditions defined in the xml manifest whether they will block installation.
        /// </summary>
        void CheckBundleInstallConditions()
        {
            foreach (BalCondition Condition in UxBundle.BootstrapperModel.Manifest.BalConditions)
            {
                // A condition blocks setup when it evaluates false. Warning conditions work the
                // other way and warn when true.
                if (!Model.Engine.EvaluateCondition(Condition.Condition))
                {
                    Model.InstallBlocks.Add(new InstallBlock(Condition.Message));
                }
            }
        }

        /// <summary>
        /// Evaluates Warning conditions defined in the xml manifest
        /// </summary>
        public void CheckInstallationWarningConditions()
        {
            var warnings = new List<string>();
            foreach (WarningCondition Condition in Model.Manifest.WarningConditions)
            {
                // A warning condition triggers when it evaluates true. The message is formatted
                // one way for the UI and another way for the log.
                if (Model.Engine.EvaluateCondition(Condition.Condition))
                {
                    warnings.Add(Condition.WarningMessage.FormatMessageForUi());
                    Model.Logger.LogWarning(Condition.WarningMessage.FormatMessageForLog());
                }
            }
            // The list is replaced rather than added to, so running planning again does not repeat
            // the warnings.
            InstallerWarningMessages = warnings;
        }

        public InstallBlocks InstallBlocks
        {
            get
            {
                return this.Model.InstallBlocks;
            }
        }

        /// <summary>
        /// The Current state of the Bundle engine.
        /// </summary>
        public CurrentState CurrentState
        {
            get { return this.Model.CurrentState; }
            set { this.Model.CurrentState = value; }
        }

        /// <summary>
        /// Starts the detection phase
        /// </summary>
        public void Detect()
        {
            Model.Engine.Detect();
        }

        /// <summary>
        /// Starts the planning phase
        /// </summary>
        public void Plan()
        {
            // The plan uses the launch action from the command, while the plan handlers branch on
            // CurrentState.AdaptedLaunchAction.
            Model.Engine.Plan(Model.UxCommand.LaunchAction);
        }

        /// <summary>
        /// Starts the execution phase
        /// </summary>
        public void Apply()
        {
            // ViewWindowHandle is IntPtr.Zero unless the view sets it before Apply is called.
            Model.Engine.Apply(ViewWindowHandle);
        }

        public object GetUxLaunchAction()
        {
            
            var UxCommand = Model.UxCommand;
            
            return UxCommand.LaunchAction;
        }
    }
}
