/*
 * Drives the setup wizard. Initialize attaches handlers to Burn's detect, plan and apply
 * completions, each moved onto the window's thread, and then starts detection. After detection,
 * ShowFirstPage picks the first page. Next walks the pages and requests plans, and OnPlanned shows
 * a confirmation for an install or applies the plan at once; OnApplied shows the finish page.
 * Every page change goes through ShowViewModel, which raises the notifications the window binds
 * to. ChangeToViewModel first pushes the page being left onto a back stack, which Back and Cancel
 * pop. Cancel, ExecutePackageBegin and OnPlanned share the _cancelRequested flag.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.StateInfo;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
    /// <summary>
    /// The wizard's root and the window's DataContext. It runs Burn's detect, plan and apply through InstallerModel and
    /// shows one page at a time: start (licence) or upgrade warning, options, confirmation, maintenance, repair,
    /// uninstall, progress, finish and error. Start and maintenance are served by this view model itself.
    /// </summary>
    public class UxRootViewModel : InstallerModel
    {
        private readonly IDialogService _dialogService;
        /// <summary>
        /// The back stack of (page type, view model) pairs. ShowError and OnApplied empty it so
        /// that the error and finish pages cannot be left by going back.
        /// </summary>
        private readonly Stack<KeyValuePair<ViewModelType, object>> _previousViewModels = new Stack<KeyValuePair<ViewModelType, object>>();
        private ViewModelType _currentViewModelType;
        private object _currentViewModel;
        /// <summary>
        /// Created on the first visit and reused afterwards; CreateViewModel only resets its header
        /// on later visits.
        /// </summary>
        private ProgressViewModel _progressViewModel;
        private bool _isReadyToClose;
        private bool _licenseAccepted;
        /// <summary>
        /// Set by Cancel on the progress page. ExecutePackageBegin reads it to cancel the next
        /// package, and OnPlanned reads it to drop a finished plan; OnPlanned is the only place
        /// that clears it.
        /// </summary>
        private bool _cancelRequested;
        private MaintenanceOptions _maintenanceOption;
        private ICommand _nextCommand;
        private ICommand _backCommand;
        private ICommand _cancelCommand;
        private ICommand _closeCommand;

        public UxRootViewModel(IBootstrapperModel model, IDialogService dialogService)
            : base(model)
        {
            _dialogService = dialogService;
            // The title is computed only here and never raised as changed.
            Title = string.Format(Strings.UxRootViewModel_UxRootViewModel__0__Setup, BundleTitle);
        }

        public string Title { get; private set; }

        public string BundleTitle
        {
            get { return Model.BundleInfo.DisplayName; }
        }

        public string BundleAdditionalTitle
        {
            // Recomputed from CurrentState on every read. ShowViewModel raises its change so the
            // header follows each page.
            get { return InstallationMessages.GetBundleAdditionalTitle(CurrentState); }
        }

        /// <summary>
        /// The licence shown on the start page: the manifest's licence file among the bootstrapper's payloads.
        /// </summary>
        public string LicenseFilePath
        {
            get
            {
                var information = Model.Manifest.BundleInformation;
                // Missing bundle information or an empty licence file name yields null.
                return information == null || string.IsNullOrEmpty(information.LicenseFile) ? null : PayloadHelper.GetBundlePayload(information.LicenseFile);
            }
        }

        /// <summary>
        /// When false, the plan is shown but the engine is not asked to apply it.
        /// </summary>
        public bool EngineMayInstall { get; set; }

        public ViewModelType CurrentViewModelType
        {
            get { return _currentViewModelType; }
        }

        public object CurrentViewModel
        {
            get { return _currentViewModel; }
        }

        public bool LicenseAccepted
        {
            get { return _licenseAccepted; }
            set
            {
                _licenseAccepted = value;
                OnPropertyChanged("LicenseAccepted");
            }
        }

        public MaintenanceOptions MaintenanceOption
        {
            get { return _maintenanceOption; }
            set
            {
                _maintenanceOption = value;
                OnPropertyChanged("MaintenanceOption");
            }
        }

        /// <summary>
        /// Setting it closes the window (the views bind DialogCloser.DialogResult to it) without asking.
        /// </summary>
        public bool IsReadyToClose
        {
            get { return _isReadyToClose; }
            set
            {
                _isReadyToClose = value;
                OnPropertyChanged("IsReadyToClose");
            }
        }

        /// <summary>
        /// The window may not close while the engine applies.
        /// </summary>
        public bool CanClose
        {
            // True in every engine state except Applying.
            get { return CurrentState.EngineState != EngineState.Applying; }
        }

        public ICommand NextCommand
        {
            // Created on first read and then cached. Next is disabled only on the start page while
            // the licence is not accepted, and RelayCommand has WPF query this again on requery.
            get { return _nextCommand ?? (_nextCommand = new RelayCommand(Next, d => CurrentViewModelType != ViewModelType.Start || LicenseAccepted)); }
        }

        public ICommand BackCommand
        {
            // Back is enabled only while the stack holds a page.
            get { return _backCommand ?? (_backCommand = new RelayCommand(d => ChangeToPreviousViewModel(), d => _previousViewModels.Count > 0)); }
        }

        public ICommand CancelCommand
        {
            // With no predicate this command is always enabled; what it does depends on the
            // current page.
            get { return _cancelCommand ?? (_cancelCommand = new RelayCommand(d => Cancel())); }
        }

        public ICommand CloseCommand
        {
            // Closes without the quit question that Cancel asks on the first page.
            get { return _closeCommand ?? (_closeCommand = new RelayCommand(d => IsReadyToClose = true)); }
        }

        /// <summary>
        /// Starts detection; blocks found before it (another running installer, a pending restart) end on the error page.
        /// </summary>
        public void Initialize()
        {
            // The handlers are attached before Detect so no completion is missed. They switch to
            // the window's thread because the page change sets bound properties.
            DetectComplete += (sender, e) => OnUiThread(ShowFirstPage);
            PlanComplete += (sender, e) => OnUiThread(OnPlanned);
            ApplyComplete += (sender, e) => OnUiThread(() => OnApplied(e));

            // A block found before detection ends setup on the error page without calling Detect.
            if (InstallBlocks.Any())
            {
                ShowError(InstallBlocks.GetReason());
                return;
            }

            Detect();
        }

        /// <summary>
        /// The version of this product that is installed (the highest of its family in the registry), or null.
        /// </summary>
        public Version GetInstalledVersion()
        {
            // Version is a reference type, so Max over an empty sequence returns null rather than
            // throwing; no related bundle therefore gives null.
            return FindInstalledRelatedBundles().Select(x => x.BundleVersion).Max();
        }

        public MessageBoxResult AskForCanClose()
        {
            // The YesNo buttons limit the result to Yes or No.
            return _dialogService.ShowMessageBox(Strings.UxRootViewModel_AskForCanClose_Are_you_sure_you_wish_to_quit__No_changes_have_been_made_to_your_system_,
                                                 Strings.UxRootViewModel_AskForCanClose_Confirm_Exit, MessageBoxButton.YesNo, MessageBoxImage.Question);
        }

        /// <summary>
        /// The confirmation page's Install: applies the plan that the confirmation shows.
        /// </summary>
        public void Install()
        {
            // The plan is applied only if planning has completed and no block has appeared since;
            // otherwise the error page is shown.
            if (CurrentState.EngineState != EngineState.PlanningComplete || InstallBlocks.Any())
            {
                ShowError(Strings.UxRootViewModel_Install_There_was_a_problem_while_planning_the_installation__See_the_log_for_more_info_);
                return;
            }

            if (!EngineMayInstall)
            {
                Model.Logger.Log(LogLevel.Standard, "The engine may not install: setup ends after planning.");
                // The bundle's result is recorded as Cancel and the window closes; the plan is
                // never applied.
                CurrentState.BundleExecutionResult = Result.Cancel;
                IsReadyToClose = true;
                return;
            }

            StartApply();
        }

        public void Repair()
        {
            // The progress page is shown before planning starts; when planning completes,
            // OnPlanned runs.
            ChangeToViewModel(ViewModelType.Progress);
            Model.PlanWithAction(LaunchAction.Repair);
        }

        public void Uninstall()
        {
            ChangeToViewModel(ViewModelType.Progress);
            Model.PlanWithAction(LaunchAction.Uninstall);
        }

        /// <summary>
        /// On the progress page the plan is not applied, or the next package callback cancels the apply; otherwise the
        /// wizard goes back a page, and on the first page it asks whether to quit.
        /// </summary>
        public void Cancel()
        {
            // On the progress page only the flag is raised; the page stays until OnPlanned or the
            // next package callback acts on it.
            if (CurrentViewModelType == ViewModelType.Progress)
            {
                _cancelRequested = true;
                return;
            }

            if (_previousViewModels.Count > 0)
            {
                ChangeToPreviousViewModel();
                return;
            }

            // Only on the first page, with the stack empty, is the user asked. Yes closes with a
            // Cancel result; No leaves the page as it is.
            if (AskForCanClose() == MessageBoxResult.Yes)
            {
                CurrentState.BundleExecutionResult = Result.Cancel;
                IsReadyToClose = true;
            }
        }

        public void ChangeToViewModel(ViewModelType viewModelType)
        {
            // Each call builds a new view model, except for progress, which is reused, and start
            // and maintenance, which are this object.
            ChangeToViewModel(viewModelType, CreateViewModel(viewModelType));
        }

        public void ChangeToPreviousViewModel()
        {
            if (_previousViewModels.Count == 0)
            {
                return;
            }

            var previous = _previousViewModels.Pop();
            // ShowViewModel is used instead of ChangeToViewModel so that the page being left is
            // not pushed and going back does not grow the stack.
            ShowViewModel(previous.Key, previous.Value);
        }

        /// <summary>
        /// An installed bundle started again as an install is maintained (modified) rather than installed twice.
        /// </summary>
        protected override void DetectBegin(object sender, DetectBeginEventArgs e)
        {
            base.DetectBegin(sender, e);
            // Example: starting an installed bundle with Install turns it into Modify, so
            // OnPlanned later applies that plan without the confirmation page.
            if (e.Installed && CurrentState.AdaptedLaunchAction == LaunchAction.Install)
            {
                CurrentState.AdaptedLaunchAction = LaunchAction.Modify;
            }
        }

        protected override void ExecutePackageBegin(object sender, ExecutePackageBeginEventArgs e)
        {
            base.ExecutePackageBegin(sender, e);
            // Checked as each package begins, so a cancel stops the chain before the next package;
            // a package that is already running is not interrupted.
            if (_cancelRequested)
            {
                e.Result = Result.Cancel;
            }
        }

        private void Next(object parameter)
        {
            // On pages that are not listed here, such as confirmation, progress, finish and error,
            // Next does nothing.
            switch (CurrentViewModelType)
            {
                case ViewModelType.UpgradeWarning:
                    ChangeToViewModel(ViewModelType.Start);
                    break;
                case ViewModelType.Start:
                    // Without package options the install is planned straight from the start page,
                    // and the confirmation follows from OnPlanned.
                    if (Model.Manifest.PackageOptions != null && Model.Manifest.PackageOptions.Count > 0)
                    {
                        ChangeToViewModel(ViewModelType.InstallOptions);
                    }
                    else
                    {
                        Model.PlanWithAction(LaunchAction.Install);
                    }
                    break;
                case ViewModelType.InstallOptions:
                    // When the bundle is installed, the change is planned as Modify behind the
                    // progress page and applied as soon as planning completes. Otherwise the
                    // install is planned and the options page stays until the confirmation
                    // appears.
                    if (CurrentState.BundleIsInstalled)
                    {
                        ChangeToViewModel(ViewModelType.Progress);
                        Model.PlanWithAction(LaunchAction.Modify);
                    }
                    else
                    {
                        Model.PlanWithAction(LaunchAction.Install);
                    }
                    break;
                case ViewModelType.Maintenance:
                    switch (MaintenanceOption)
                    {
                        case MaintenanceOptions.Repair:
                            ChangeToViewModel(ViewModelType.Repair);
                            break;
                        case MaintenanceOptions.Uninstall:
                            ChangeToViewModel(ViewModelType.Uninstall);
                            break;
                        // Any choice other than repair or uninstall leads to the options page.
                        default:
                            ChangeToViewModel(ViewModelType.InstallOptions);
                            break;
                    }
                    break;
            }
        }

        private void ShowFirstPage()
        {
            // A block found during detection takes precedence over every other first page.
            if (InstallBlocks.Any())
            {
                ShowError(InstallBlocks.GetReason());
            }
            else if (CurrentState.BundleIsInstalled)
            {
                // For an installed bundle the command line's launch action picks the page; any
                // action other than uninstall or repair opens maintenance.
                switch (Model.UxCommand.LaunchAction)
                {
                    case LaunchAction.Uninstall:
                        ChangeToViewModel(ViewModelType.Uninstall);
                        break;
                    case LaunchAction.Repair:
                        ChangeToViewModel(ViewModelType.Repair);
                        break;
                    default:
                        ChangeToViewModel(ViewModelType.Maintenance);
                        break;
                }
            }
            else
            {
                // For a bundle that is not installed, an installed related version first shows the
                // upgrade warning, whose Next leads to the start page.
                ChangeToViewModel(GetInstalledVersion() != null ? ViewModelType.UpgradeWarning : ViewModelType.Start);
            }
        }

        /// <summary>
        /// An install plan is shown for confirmation first; modify, repair and uninstall plans are applied at once.
        /// </summary>
        private void OnPlanned()
        {
            if (InstallBlocks.Any())
            {
                ShowError(InstallBlocks.GetReason());
                return;
            }

            // A cancel during planning drops the plan and returns to the page before progress.
            // Example: repair page, Next, progress page (the repair page is pushed), Cancel,
            // planning completes, and the repair page is shown again.
            if (_cancelRequested)
            {
                _cancelRequested = false;
                ChangeToPreviousViewModel();
                return;
            }

            if (CurrentState.AdaptedLaunchAction == LaunchAction.Install)
            {
                // The confirmation is told whether another version is installed and receives the
                // chained packages to list.
                var confirmation = new InstallationConfirmationViewModel(this, GetInstalledVersion() != null);
                confirmation.UpdatePlannedPackages(CurrentState.ChainedPackages.ToList());
                ChangeToViewModel(ViewModelType.InstallationConfirmation, confirmation);
                return;
            }

            // Plans for every other launch action are applied without confirmation.
            StartApply();
        }

        private void StartApply()
        {
            // From the confirmation this pushes the confirmation, so Back could return to it. A
            // Progress page that is already shown is not pushed again.
            ChangeToViewModel(ViewModelType.Progress);
            Apply();
        }

        private void OnApplied(ApplyCompleteEventArgs e)
        {
            var finish = new FinishViewModel
                         {
                             FinishHeader = InstallationMessages.GetFinishHeading(CurrentState.AdaptedLaunchAction),
                             FinishMessage = InstallationMessages.GetFinishMessage(CurrentState.AdaptedLaunchAction, BundleTitle,
                                                                                   e.Restart == ApplyRestart.RestartRequired, Hresult.Success(e.Status))
                         };
            // With the stack emptied, Back is disabled on the finish page.
            _previousViewModels.Clear();
            ShowViewModel(ViewModelType.Finish, finish);
        }

        private void ShowError(string message)
        {
            // The Error result is recorded before the page appears, whichever path led here.
            CurrentState.BundleExecutionResult = Result.Error;
            _previousViewModels.Clear();
            ShowViewModel(ViewModelType.Error, new ErrorViewModel(this) { ErrorMessage = message });
        }

        private object CreateViewModel(ViewModelType viewModelType)
        {
            switch (viewModelType)
            {
                case ViewModelType.InstallOptions:
                    return new InstallationOptionsViewModel(this);
                case ViewModelType.Progress:
                    // Reusing the instance keeps a single ProgressViewModel for the whole run.
                    _progressViewModel = _progressViewModel ?? new ProgressViewModel(this);
                    _progressViewModel.ProgressHeader = InstallationMessages.GetProgressHeader(CurrentState.AdaptedLaunchAction);
                    return _progressViewModel;
                case ViewModelType.Repair:
                    return new RepairViewModel(this);
                case ViewModelType.Uninstall:
                    return new UninstallViewModel(this);
                case ViewModelType.UpgradeWarning:
                    return new UpgradeWarningViewModel(this);
                case ViewModelType.Finish:
                    return new FinishViewModel();
                case ViewModelType.Error:
                    return new ErrorViewModel(this);
                default:
                    // Start and Maintenance: the licence and the maintenance choice are held here.
                    return this;
            }
        }

        private void ChangeToViewModel(ViewModelType viewModelType, object viewModel)
        {
            // Pages of the wizard can be gone back to; progress, finish and error cannot.
            if (_currentViewModel != null && _currentViewModelType != ViewModelType.Progress)
            {
                _previousViewModels.Push(new KeyValuePair<ViewModelType, object>(_currentViewModelType, _currentViewModel));
            }

            ShowViewModel(viewModelType, viewModel);
        }

        private void ShowViewModel(ViewModelType viewModelType, object viewModel)
        {
            // Both fields are set before any notification is raised, so bindings always read a
            // type and view model that match.
            _currentViewModelType = viewModelType;
            _currentViewModel = viewModel;
            OnPropertyChanged("CurrentViewModelType");
            OnPropertyChanged("CurrentViewModel");
            OnPropertyChanged("BundleAdditionalTitle");
        }

        /// <summary>
        /// Burn raises its events on the engine's thread; the pages change on the window's.
        /// </summary>
        private static void OnUiThread(Action action)
        {
            var dispatcher = UxBundle.Dispatcher;
            // With no dispatcher, or when already on its thread, the action runs directly. Invoke
            // blocks the engine's thread until the page has changed.
            if (dispatcher == null || dispatcher.CheckAccess())
            {
                action();
            }
            else
            {
                dispatcher.Invoke(action);
            }
        }
    }
}
