/*
 * Feeds progress displays from the bootstrapper's events. The UxRootViewModel constructor
 * subscribes to Progress and ExecuteProgress; ExecuteProgress updates the per-package and overall
 * percentages and a formatted processing text, while Progress updates a second pair of
 * percentages, OtherProgress and OtherProgressOverall. Every setter raises PropertyChanged only on
 * a changed value, so repeated identical percentages cause no binding updates. The parameterless
 * constructor subscribes to nothing.
 */
namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  using System;
  using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

  public class ProgressViewModel : PropertyNotifyBase
  {
    private readonly UxRootViewModel _uxRootViewModel;

    private string _currentPackageName;
    private int _overallProgress;
    private int _packageProgress;
    /// <summary>
    /// Filled from Progress events, kept apart from the execute-phase values.
    /// </summary>
    private int _otherProgressOverall;
    private int _otherProgress;
    private string _currentPackageId;
    private string _progressHeader;

    public ProgressViewModel()
    {
    }

    public ProgressViewModel(UxRootViewModel viewModel)
    {
      _uxRootViewModel = viewModel;
      // Subscribed in the constructor, so updates start as soon as the instance exists; the root's
      // Model must already be set.
      _uxRootViewModel.Model.Bootstrapper.Progress += Progress;
      _uxRootViewModel.Model.Bootstrapper.ExecuteProgress += ExecuteProgress;
    }

    public string ProgressHeader
    {
      get
      {
        return _progressHeader;
      }

      set
      {
        if (_progressHeader == value)
        {
          return;
        }

        _progressHeader = value;
        OnPropertyChanged("ProgressHeader");
      }
    }

    public int OverallProgress
    {
      get
      {
        return _overallProgress;
      }

      set
      {
        if (_overallProgress == value)
        {
          return;
        }

        _overallProgress = value;
        OnPropertyChanged("OverallProgress");
      }
    }

    public string CurrentPackageName
    {
      get
      {
        return _currentPackageName;
      }

      set
      {
        if (_currentPackageName == value)
        {
          return;
        }

        _currentPackageName = value;
        OnPropertyChanged("CurrentPackageName");
      }
    }

    public int PackageProgress
    {
      get
      {
        return _packageProgress;
      }

      set
      {
        if (_packageProgress == value)
        {
          return;
        }

        _packageProgress = value;
        OnPropertyChanged("PackageProgress");
      }
    }

    private void ExecuteProgress(object sender, ExecuteProgressEventArgs e)
    {
      // Percentages are taken from the event as given; no clamping or scaling is applied here.
      PackageProgress = e.ProgressPercentage;
      OverallProgress = e.OverallPercentage;
      // The stored text is the resource format with the package id inserted, not the bare id,
      // despite the property name.
      CurrentPackageId = string.Format(Strings.ProgressViewModel_ExecuteProgress_Processing__0_, e.PackageId);
    }

    public string CurrentPackageId
    {
      get
      {
        return _currentPackageId;
      }

      set
      {
        if (_currentPackageId == value)
        {
          return;
        }

        _currentPackageId = value;
        OnPropertyChanged("CurrentPackageId");
      }
    }

    private void Progress(object sender, ProgressEventArgs e)
    {
      // A verbose log entry is written for every Progress event handled.
      OtherProgressOverall = e.OverallPercentage;
      OtherProgress = e.ProgressPercentage;
      _uxRootViewModel.Model.Logger.Log(LogLevel.Verbose, "Progress complete.");
    }

    public int OtherProgress
    {
      get
      {
        return _otherProgress;
      }

      set
      {
        if (_otherProgress == value)
        {
          return;
        }

        _otherProgress = value;
        OnPropertyChanged("OtherProgress");
      }
    }

    public int OtherProgressOverall
    {
      get
      {
        return _otherProgressOverall;
      }

      set
      {
        if (_otherProgressOverall == value)
        {
          return;
        }

        _otherProgressOverall = value;
        OnPropertyChanged("OtherProgressOverall");
      }
    }
  }
}
