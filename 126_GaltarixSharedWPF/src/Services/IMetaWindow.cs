/*
 * Window helper that sets the owner of WinForms forms and stores, then restores, the mouse cursor.
 */
using System.Windows.Forms;

namespace Galtarix.Shared.WPF.Services
{
  public interface IMetaWindow
  {
    void SetOwnerForm(Form childForm);

    void StoreMouseCursor();

    void RestoreMouseCursor();
  }
}
