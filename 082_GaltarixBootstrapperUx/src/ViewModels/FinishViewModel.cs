/*
 * Carries the header and message for the closing screen; each setter skips unchanged values, so
 * bindings are notified only on a real change, and the parameterless constructor leaves both null.
 */
namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class FinishViewModel : PropertyNotifyBase
  {
    private string _finishMessage;
    private string _finishHeader;

    public string FinishMessage
    {
      get
      {
        return _finishMessage;
      }

      set
      {
        if (_finishMessage == value)
        {
          return;
        }

        _finishMessage = value;
        OnPropertyChanged("FinishMessage");
      }
    }

    public string FinishHeader
    {
      get
      {
        return _finishHeader;
      }

      set
      {
        if (_finishHeader == value)
        {
          return;
        }

        _finishHeader = value;
        OnPropertyChanged("FinishHeader");
      }
    }

    public FinishViewModel()
    {
    }
  }
}
