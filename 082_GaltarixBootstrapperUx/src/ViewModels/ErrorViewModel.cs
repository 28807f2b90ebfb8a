/*
 * Holds the error text for display and raises PropertyChanged only when ErrorMessage gets a
 * different value; the root view model passed to the constructor is just stored.
 */
using System.Windows;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class ErrorViewModel : PropertyNotifyBase
  {
    private UxRootViewModel _uxRootViewModel;
    private string _errorMessage;

    public ErrorViewModel()
    {
    }

    public ErrorViewModel(UxRootViewModel uxRootViewModel)
    {
      _uxRootViewModel = uxRootViewModel;
    }

    public string ErrorMessage
    {
      get
      {
        return _errorMessage;
      }

      set
      {
        if (_errorMessage == value)
        {
          return;
        }

        _errorMessage = value;
        OnPropertyChanged("ErrorMessage");
      }
    }
  }
}
