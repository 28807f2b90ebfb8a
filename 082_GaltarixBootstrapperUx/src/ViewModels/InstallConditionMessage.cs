/*
 * Pairs a message with an image path for display and implements INotifyPropertyChanged itself,
 * raising an event only when a setter receives a different value.
 */
using System.ComponentModel;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class InstallConditionMessage : INotifyPropertyChanged
  {
    private string _message = string.Empty;
    private string _imageSource = string.Empty;

    public string Message
    {
      get
      {
        return _message;
      }

      set
      {
        if (_message != value)
        {
          _message = value;
          OnPropertyChanged("Message");
        }
      }
    }

    public string ImageSource
    {
      get
      {
        return _imageSource;
      }

      set
      {
        if (_imageSource != value)
        {
          _imageSource = value;
          OnPropertyChanged("ImageSource");
        }
      }
    }

    /// <summary>
    /// Assigns the fields directly, so construction raises no PropertyChanged event, and null
    /// arguments replace the empty-string defaults.
    /// </summary>
    public InstallConditionMessage(string message, string imageSource)
    {
      _message = message;
      _imageSource = imageSource;
    }

    public event PropertyChangedEventHandler PropertyChanged;

    public void OnPropertyChanged(string propertyName)
    {
      // No event is raised while nobody is subscribed.
      if (PropertyChanged != null)
      {
        PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
      }
    }
  }
}
