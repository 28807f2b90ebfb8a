/*
 * Backs the confirmation screen that comes before installing. The constructor wires both commands,
 * copies the root's EngineMayInstall flag into the checkbox, and picks upgrade or install wording.
 * UpdatePlannedPackages rebuilds the package lines and then refreshes the warnings from the root.
 * Confirm writes the checkbox back to the root before starting the install, and Cancel hands off
 * to the root.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Input;
using Galtarix.Bootstrapper.Ux.StateInfo;

namespace Galtarix.Bootstrapper.Ux.ViewModels;

public class InstallationConfirmationViewModel : PropertyNotifyBase
{
	private readonly UxRootViewModel _uxRootViewModel;
	private bool _engineMayInstallChecked;
	/// <summary>
	/// This default text stays only until the constructor sets the final wording.
	/// </summary>
	private string _installButtonText = Strings.InstallationConfirmationViewModel_InstallationConfirmationViewModel_Install;
	private ObservableCollection<string> _packagesToInstall = [];
	private ObservableCollection<InstallConditionMessage> _warningConditions = [];
	
	/// <summary>
	/// This constructor leaves the root and both commands unset, so Confirm, Cancel and
	/// ShowWarningConditions need the other constructor.
	/// </summary>
	public InstallationConfirmationViewModel()
	{
	}

	public InstallationConfirmationViewModel(UxRootViewModel uxRootViewModel, bool isPreviousVersionInstalled)
	{
		_uxRootViewModel = uxRootViewModel;

		InstallCommand = new RelayCommand(Confirm, d =>
		{
			return true;
		});
		CancelCommand = new RelayCommand(Cancel, d =>
		{
			return true;
		});

		// The debug info is shown only when the engine is not already allowed to install.
		// DebugInfoVisibility raises no change notice, so it is set once here.
		EngineMayInstallChecked = uxRootViewModel.EngineMayInstall;
		DebugInfoVisibility = EngineMayInstallChecked ? Visibility.Collapsed : Visibility.Visible;

		if (isPreviousVersionInstalled)
		{
			InstallButtonText = Strings.InstallationConfirmationViewModel_InstallationConfirmationViewModel_Upgrade;
			InstallReadyMessage = Strings.InstallationConfirmationViewModel_InstallationConfirmationViewModel_You_are_now_ready_to_start_upgrading_Galtarix_TotalAgility_Transformation_Designer_;
		}
		else
		{
			InstallButtonText = Strings.InstallationConfirmationViewModel_InstallationConfirmationViewModel_Install;
			InstallReadyMessage = Strings.InstallationConfirmationViewModel_InstallationConfirmationViewModel_You_are_now_ready_to_start_installing_Galtarix_TotalAgility_Transformation_Designer_;
		}
	}

	private void ShowPackageInReview(Package package)
	{
		// Each package becomes one display line built from its ID, its states and its planned
		// action.
		var message = string.Format(Strings.InstallationConfirmationViewModel_ShowPackageInReview__0____1____Request___2___PlannedState___3___PlannedAction___4_, package.PackageId, package.CurrentState, package.PlannedState, package.PlannedState, package.PlannedAction);

		PackagesToInstall.Add(message);
	}

	public Visibility DebugInfoVisibility { get; set; }

	public bool EngineMayInstallChecked
	{
		get => _engineMayInstallChecked;
		set
		{
			_engineMayInstallChecked = value;

			OnPropertyChanged(nameof(EngineMayInstallChecked));
		}
	}

	public ObservableCollection<string> PackagesToInstall
	{
		get { return _packagesToInstall; }
		set
		{
			_packagesToInstall = value;

			OnPropertyChanged(nameof(PackagesToInstall));
		}
	}

	public ICommand CancelCommand { get; set; }

	public ICommand InstallCommand { get; set; }

	private void Cancel(object obj)
	{
		_uxRootViewModel.Cancel();
	}

	private void Confirm(object obj)
	{
		// The checkbox value is copied to the root before Install, so the install uses the user's
		// final choice.
		_uxRootViewModel.EngineMayInstall = EngineMayInstallChecked;
		_uxRootViewModel.Install();
	}

	/// <summary>
	/// This raises no change notice, so it is only set in the constructor.
	/// </summary>
	public string InstallReadyMessage { get; set; }

	public string InstallButtonText
	{
		get => _installButtonText;
		set
		{
			_installButtonText = value;

			OnPropertyChanged(nameof(InstallButtonText));
		}
	}

	public void UpdatePlannedPackages(List<Package> chainedPackages)
	{
		// Clearing keeps the same bound collection, which raises a reset so the view empties its
		// list.
		PackagesToInstall.Clear();

		foreach (var package in chainedPackages)
		{
			ShowPackageInReview(package);
		}

		// Warnings are rebuilt on every update, so a second call does not duplicate them.
		ShowWarningConditions();
	}

	public ObservableCollection<InstallConditionMessage> WarningConditions
	{
		get { return _warningConditions; }
		set
		{
			_warningConditions = value;

			OnPropertyChanged(nameof(WarningConditions));
		}
	}

	public void ShowWarningConditions()
	{
		// Replaces the collection through the property, so a view already bound to
		// WarningConditions is notified and sees these messages.
		WarningConditions = [];

		foreach (var conditionMessage in _uxRootViewModel.InstallerWarningMessages)
		{
			// Items go into the new collection already published by the setter, so each add
			// reaches the view. If the root has no messages, the list stays empty.
			_warningConditions.Add(new InstallConditionMessage(conditionMessage, "/Galtarix.Bootstrapper.Ux;component/Images/Warning32.png"));
		}
	}
}
