/*
 * Lets the user choose which optional package groups to install. ReadEngineVariables builds one
 * InstallationOption per manifest package option that matches at least one chained package, and
 * change handlers keep the tri-state InstallAll in step with the options. OK and Update write the
 * choices to engine variables and package requested states, then either advance or replan as
 * Modify; Cancel rebuilds the list, dropping edits. The root view model from the second
 * constructor is needed by every command and by AlreadyInstalled.
 */
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Input;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

  public class InstallationOptionsViewModel : PropertyNotifyBase
  {
    private readonly UxRootViewModel _uxRootViewModel;
    private ICommand _cancelCommand;
    private ObservableCollection<InstallationOption> _customizationOptions;
    /// <summary>
    /// Null when the options are mixed, true when all are selected, false when none are.
    /// </summary>
    private bool? _installAll;
    private ICommand _okCommand;
    private ICommand _updateCommand;
    /// <summary>
    /// Cleared by the InstallAll setter while it changes every option, so the per-option change
    /// handlers do not recompute InstallAll halfway through.
    /// </summary>
    private bool _updateInstallAll = true;

    public InstallationOptionsViewModel()
    {
    }

    public InstallationOptionsViewModel(UxRootViewModel rootViewModel)
    {
      _uxRootViewModel = rootViewModel;
      // Subscribed before ReadEngineVariables runs, so the Clear and each Add there also recompute
      // InstallAll.
      CustomizationOptions.CollectionChanged += (sender, e) => { UpdateInstallAll(); };
      ReadEngineVariables();
    }

    public ICommand CancelCommand
    {
      get { return _cancelCommand ?? (_cancelCommand = new RelayCommand(Cancel)); }
    }

    public ICommand OkCommand
    {
      get { return _okCommand ?? (_okCommand = new RelayCommand(ConfirmSelection)); }
    }

    public ICommand UpdateCommand
    {
      get { return _updateCommand ?? (_updateCommand = new RelayCommand(UpdateInstallation)); }
    }

    public bool AlreadyInstalled
    {
      get { return _uxRootViewModel.Model.CurrentState.BundleIsInstalled; }
    }

    public ObservableCollection<InstallationOption> CustomizationOptions
    {
      get { return _customizationOptions ?? (_customizationOptions = new ObservableCollection<InstallationOption>()); }
    }

    public bool? InstallAll
    {
      get { return _installAll; }
      set
      {
        _updateInstallAll = false;
        if (value == true)
        {
          _installAll = true;
          foreach (var installationOption in CustomizationOptions)
          {
            installationOption.Install = true;
          }
        }
        else
        {
          _installAll = false;
          foreach (var installationOption in CustomizationOptions)
          {
            installationOption.Install = false;
          }
        }
        _updateInstallAll = true;
        OnPropertyChanged("InstallAll");
      }
    }

    private void UpdateInstallation(object obj)
    {
      SetEngineVariables();
      // Requested states are written before Plan, so the modify plan is computed from the user's
      // current choices.
      _uxRootViewModel.Model.CurrentState.AdaptedLaunchAction = LaunchAction.Modify;
      _uxRootViewModel.Model.Engine.Plan(_uxRootViewModel.Model.CurrentState.AdaptedLaunchAction); // Update Plan of custom install sets
      _uxRootViewModel.ChangeToViewModel(ViewModelType.Progress);
    }

    private void UpdateInstallAll()
    {
      if (!_updateInstallAll)
      {
        return;
      }

      // Example: options with Install true, false, true give null; an empty collection gives true,
      // because All is true on no elements.
      if (CustomizationOptions.All(x => x.Install))
      {
        _installAll = true;
      }
      else if (CustomizationOptions.All(x => !x.Install))
      {
        _installAll = false;
      }
      else
      {
        _installAll = null;
      }

      OnPropertyChanged("InstallAll");
    }

    private void Cancel(object obj)
    {
      ReadEngineVariables();
      _uxRootViewModel.ChangeToPreviousViewModel();
    }

    private void ConfirmSelection(object obj)
    {
      SetEngineVariables();
      _uxRootViewModel.NextCommand.Execute(null);
    }

    /// <summary>
    /// Sets each option's bundle variable to 1 or 0 and every chained package of the matching
    /// manifest option to Present or Absent; a listed package missing from the chain is logged as
    /// an error and skipped.
    /// </summary>
    private void SetEngineVariables()
    {
      foreach (var customizationOption in CustomizationOptions)
      {
        var burnVariableName = customizationOption.BurnVariableName;
        var packageOption = _uxRootViewModel.Model.Manifest.PackageOptions.FirstOrDefault(x => x.BurnVariableName == burnVariableName);

        var enableFeatureValue = customizationOption.Install ? 1 : 0;
        _uxRootViewModel.Model.Engine.SetNumericVariable(burnVariableName, enableFeatureValue);
        foreach (var packageId in packageOption.PackageIds)
        {
          var package = _uxRootViewModel.Model.CurrentState.ChainedPackages.FirstOrDefault(x => x.PackageId == packageId);
          if (package == null)
          {
            _uxRootViewModel.Model.Logger.Log(LogLevel.Error, string.Format("UX configuration error: UI offers option for {0}, but the chained package for that option does not exist.", packageId));
            continue;
          }

          package.UxRequestedState = customizationOption.Install ? RequestState.Present : RequestState.Absent;
          _uxRootViewModel.Model.Logger.Log(LogLevel.Verbose, string.Format("UX configuration: Setting requested install state of package {0} to {1}", package.PackageId, package.UxRequestedState));
        }
      }
    }

    private void ReadEngineVariables()
    {
      var packageOptions = _uxRootViewModel.Model.Manifest.PackageOptions;
      CustomizationOptions.Clear();
      foreach (Manifest.PackageOption packageOption in packageOptions)
      {
        // Chained packages whose id is in this option's PackageIds; with none, the option is left
        // out of the list.
        var packages = _uxRootViewModel.Model.CurrentState.ChainedPackages.Where(x => packageOption.PackageIds.Any(id => id.Equals(x.PackageId))).ToList();
        if (packages.Count == 0)
        {
          continue;
        }

        // Install starts true only when every matched package is requested Present, so one Absent
        // package shows the option unselected.
        var installationOption = new InstallationOption
        {
          DisplayName = TryGetString(packageOption.DisplayName),
          Description = TryGetString(packageOption.Description),
          Install = packages.All(x => x.UxRequestedState == RequestState.Present),
          BurnVariableName = packageOption.BurnVariableName
        };
        // Fires on any property change of the option, not only Install, and recomputes InstallAll.
        installationOption.PropertyChanged += (sender, e) => { UpdateInstallAll(); };
        CustomizationOptions.Add(installationOption);
      }
    }

    /// <summary>
    /// Uses the manifest text as a resource key in Strings.Culture, falling back to the text
    /// itself.
    /// </summary>
    private static string TryGetString(string name)
    {
      return Strings.ResourceManager.GetString(name, Strings.Culture) ?? name;
    }
  }
}
