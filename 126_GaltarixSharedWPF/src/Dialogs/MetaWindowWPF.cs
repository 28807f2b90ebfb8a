using System;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Input;
using System.Windows.Interop;
using Galtarix.Shared.WPF.Services;

namespace Galtarix.Shared.WPF
{
    /// <summary>
    /// The IMetaWindow of a WPF window: Windows Forms dialogs opened from it get the window as their
    /// owner, and the mouse cursor is kept while they are open.
    /// </summary>
    public class MetaWindowWPF : IMetaWindow
    {
        private const int GWL_HWNDPARENT = -8;

        private readonly Window _window;
        private Cursor _storedCursor;

        [DllImport("user32.dll")]
        private static extern IntPtr SetWindowLong(IntPtr hwnd, int index, IntPtr newLong);

        public MetaWindowWPF(Window window)
        {
            _window = window;
        }

        public void SetOwnerForm(System.Windows.Forms.Form childForm)
        {
            if (_window == null)
            {
                return;
            }

            SetWindowLong(childForm.Handle, GWL_HWNDPARENT, new WindowInteropHelper(_window).Handle);
        }

        public void StoreMouseCursor()
        {
            _storedCursor = Mouse.OverrideCursor;
        }

        public void RestoreMouseCursor()
        {
            Mouse.OverrideCursor = _storedCursor;
        }
    }
}
