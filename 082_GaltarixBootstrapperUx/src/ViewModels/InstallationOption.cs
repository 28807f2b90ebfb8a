/*
 * One selectable install choice: display name, description, the Install flag and the bundle
 * variable name that ties it back to a manifest package option, each setter raising
 * PropertyChanged only on a real change.
 */
namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class InstallationOption : PropertyNotifyBase
  {
    private string _description;
    private string _displayName;
    private bool _install;
    private string _burnVariableName;

    public string Description
    {
      get
      {
        return _description;
      }

      set
      {
        if (_description == value)
        {
          return;
        }

        _description = value;
        OnPropertyChanged("Description");
      }
    }

    public string DisplayName
    {
      get
      {
        return _displayName;
      }

      set
      {
        if (_displayName == value)
        {
          return;
        }

        _displayName = value;
        OnPropertyChanged("DisplayName");
      }
    }

    /// <summary>
    /// InstallationOptionsViewModel listens for this change to recompute its select-all value, and
    /// later maps the flag to a variable of 1 or 0 and to Present or Absent.
    /// </summary>
    public bool Install
    {
      get
      {
        return _install;
      }

      set
      {
        if (_install == value)
        {
          return;
        }

        _install = value;
        OnPropertyChanged("Install");
      }
    }

    public string BurnVariableName
    {
      get
      {
        return _burnVariableName;
      }

      set
      {
        if (_burnVariableName == value)
        {
          return;
        }

        _burnVariableName = value;
        OnPropertyChanged("BurnVariableName");
      }
    }
  }
}
