using System.Windows.Forms;
using Galtarix.Shared.WPF.Services;

namespace Galtarix.Shared.WPF.Dialogs
{
  /// <summary>
  /// The IMetaWindow of a Windows Forms form: dialogs opened from it get the form as their owner, and
  /// the mouse cursor is kept while they are open.
  /// </summary>
  public class MetaWindowWinForms : IMetaWindow
  {
    private readonly Form _form;
    private Cursor _storedCursor;

    public MetaWindowWinForms(Form form)
    {
      _form = form;
    }

    public void SetOwnerForm(Form childForm)
    {
      if (_form != null)
      {
        childForm.Owner = _form;
      }
    }

    public void StoreMouseCursor()
    {
      _storedCursor = Cursor.Current;
    }

    public void RestoreMouseCursor()
    {
      if (_storedCursor != null)
      {
        Cursor.Current = _storedCursor;
      }
    }
  }
}
