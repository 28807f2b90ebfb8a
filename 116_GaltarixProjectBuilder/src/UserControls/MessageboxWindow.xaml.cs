/*
 * Provides a dialog window that cannot be closed until DialogResult is true, shows no window icon
 * and has its system menu trimmed. On load it can also extend the glass frame into the client
 * area. When the native handle is created, it applies the dialog-frame style and attaches a
 * message hook that edits the system menu when the window is shown. On load, if desktop
 * composition is on, it scales the margins to the screen DPI and makes the background transparent.
 * It then asks DWM to extend the frame over the areas sized by the "Frame_Top" and "Frame_Bottom"
 * elements, and restores the original background if that call fails.
 */
namespace Galtarix.ProjectBuilder.UserControls
{
  #region Using Directives

  using System;
  using System.ComponentModel;
  using System.Runtime.InteropServices;
  using System.Windows;
  using System.Windows.Controls;
  using System.Windows.Interop;
  using System.Windows.Media;
  using Graphics = System.Drawing.Graphics;
  using Galtarix.Transformation.UI.Extensions;

  #endregion

  /// <summary>
  /// MessageBox's click handlers set DialogResult to true before Close, which is what lets the
  /// OnClosing override below allow the close.
  /// </summary>
  public class MessageboxWindow : Window
  {
    public IntPtr hWnd;

    public MessageboxWindow()
    {
      // SourceInitialized fires once the native window handle exists. Both the style change and
      // the message hook need that handle.
      this.SourceInitialized += (sender, args) =>
      {
        WindowHelper.RemoveIcon(this);

        // The properties are assigned after the constructor has installed the hook. This works
        // because the hook only reads them later, when WM_SHOWWINDOW arrives.
        var menuHelper = new SystemMenuHelper(this)
        {
          DisableCloseButton = true,
          RemoveResizeMenu = true
        };
      };

      this.Loaded += (sender, args) =>
      {
        // Starting from false means OnClosing cancels every close attempt until a button handler
        // sets DialogResult to true.
        this.DialogResult = false;


        // The dwmapi functions used below exist only from major version 6 onward, so older systems
        // stop here and keep the normal background.
        if (Environment.OSVersion.Version.Major <= 5)
        {
          return; // XP or earlier
        }


        bool isVista;

        // Check if Aero is enabled
        VISTA_WINDOW.DwmIsCompositionEnabled(out isVista);
        // With composition off, the frame cannot be extended, so the window keeps its opaque
        // background.
        if (!isVista)
        {
          return;
        }

        // Frame_Top and Frame_Bottom have fixed sizes because of the composition container has a drop shadow
        var headerFrame = this.FindChild<FrameworkElement>("Frame_Top");
        var footerFrame = this.FindChild<FrameworkElement>("Frame_Bottom");

        // Glass is applied only if at least one of the two named elements exists in the visual
        // tree.
        if (footerFrame == null && headerFrame == null)
        {
          return;
        }

        // A zero-height placeholder makes ActualHeight read 0, so that edge gets only the fixed
        // 5-pixel margin.
        if (footerFrame == null)
        {
          footerFrame = new TextBlock() { Height = 0 };
        }

        if (headerFrame == null)
        {
          headerFrame = new TextBlock() { Height = 0 };
        }

        // Store the original background colour
        var origBackground = this.Background;

        // Change the background to transparent
        this.Background = Brushes.Transparent;

        // Get the window handle
        var wih = new WindowInteropHelper(this);
        var hWnd = wih.Handle;
        var hwndSource = HwndSource.FromHwnd(hWnd);
        var origCompColor = hwndSource.CompositionTarget.BackgroundColor;
        // Both the WPF Background and the composition target's colour must be transparent for the
        // extended frame to show through. Both original values are saved so the catch block can
        // restore them.
        hwndSource.CompositionTarget.BackgroundColor = Color.FromArgb(0, 0, 0, 0);

        // Get the DPI of the primary monitor
        var graphics = Graphics.FromHwnd(hWnd);
        float dpiX = graphics.DpiX;
        float dpiY = graphics.DpiY;
        graphics.Dispose();

        var m = new VISTA_WINDOW.MARGINS();
        // At 144 DPI the factor is 1.5, so the side margin is 5 × 1.5 = 7.5, which Convert.ToInt32
        // rounds to the even value 8.
        m.cxLeftWidth = Convert.ToInt32(5.0f * (dpiX / 96));
        m.cxRightWidth = Convert.ToInt32(5.0f * (dpiX / 96));
        // ActualHeight is truncated to an int before scaling. A 30.7-high header at 144 DPI gives
        // (30 + 5) × 1.5 = 52.5, which rounds to the even value 52.
        m.cyTopHeight = Convert.ToInt32(((int)headerFrame.ActualHeight + 5) * (dpiY / 96));
        m.cyBottomHeight = Convert.ToInt32(((int)footerFrame.ActualHeight + 5) * (dpiY / 96));

        // Any exception here lands in the catch, including the one thrown for a non-zero HRESULT,
        // and both transparency changes are undone there.
        try
        {
          // Glass it!
          var result = VISTA_WINDOW.DwmExtendFrameIntoClientArea(hwndSource.Handle, ref m);

          if (result != 0)
          {
            throw new Exception("DwmExtendFrameIntoClientArea failed");
          }
        }
        catch
        {
          // DWM operation failed--continue onward
          this.Background = origBackground;
          hwndSource.CompositionTarget.BackgroundColor = origCompColor;
        }
      };
    }

	/// <summary>
	///  Overriding the OnClosing method
	/// </summary>
	protected override void OnClosing(CancelEventArgs e)
    {
      base.OnClosing(e);

      // The check runs after the base call, so Closing handlers see the event before this override
      // cancels it. Any close, such as Alt+F4 or a programmatic Close, is refused while
      // DialogResult is false or null.
      if (this.DialogResult != true)
      {
        e.Cancel = true;
      }
    }

    #region Nested classes

    /// <summary>
    /// Each method reads the extended window style, ORs in one flag and writes it back. The call to
    /// SetWindowPos then makes Windows apply the change.
    /// </summary>
    public static class WindowHelper
    {
      private const int GWL_EXSTYLE = -20;
      private const int WS_EX_DLGMODALFRAME = 0x0001;
      private const int WS_EX_RIGHT = 0x1000;
      private const int WS_EX_RTLREADING = 0x2000;
      private const int SWP_NOSIZE = 0x0001;
      private const int SWP_NOMOVE = 0x0002;
      private const int SWP_NOZORDER = 0x0004;
      private const int SWP_FRAMECHANGED = 0x0020;
      private const uint WM_SETICON = 0x0080;


      [DllImport("user32.dll")]
      private static extern int GetWindowLong(IntPtr hwnd, int index);

      [DllImport("user32.dll")]
      private static extern int SetWindowLong(IntPtr hwnd, int index, int newStyle);

      [DllImport("user32.dll")]
      private static extern bool SetWindowPos(IntPtr hwnd, IntPtr hwndInsertAfter,
          int x, int y, int width, int height, uint flags);

      [DllImport("user32.dll")]
      private static extern IntPtr SendMessage(IntPtr hwnd, uint msg, IntPtr wParam, IntPtr lParam);

      /// <summary>
      /// Adding the modal-dialog-frame extended style is what drops the icon from the title bar. It
      /// must run after the handle exists, or the handle is zero.
      /// </summary>
      public static void RemoveIcon(Window window)
      {
        var wih = new WindowInteropHelper(window);
        var hwnd = wih.Handle;
        int exStyle = GetWindowLong(hwnd, GWL_EXSTYLE);
        SetWindowLong(hwnd, GWL_EXSTYLE, exStyle | WS_EX_DLGMODALFRAME);
        // SWP_FRAMECHANGED recalculates the non-client frame. The other three flags keep the size,
        // position and z-order as they are, so the zero arguments are ignored.
        SetWindowPos(hwnd, IntPtr.Zero, 0, 0, 0, 0, SWP_NOSIZE | SWP_NOMOVE | SWP_NOZORDER | SWP_FRAMECHANGED);
      }

      public static void SetRightAligned(Window window)
      {
        var wih = new WindowInteropHelper(window);
        var hwnd = wih.Handle;
        int exStyle = GetWindowLong(hwnd, GWL_EXSTYLE);
        SetWindowLong(hwnd, GWL_EXSTYLE, exStyle | WS_EX_RIGHT);
        SetWindowPos(hwnd, IntPtr.Zero, 0, 0, 0, 0, SWP_NOSIZE | SWP_NOMOVE | SWP_NOZORDER | SWP_FRAMECHANGED);
      }

      public static void SetRtlReading(Window window)
      {
        var wih = new WindowInteropHelper(window);
        var hwnd = wih.Handle;
        int exStyle = GetWindowLong(hwnd, GWL_EXSTYLE);
        SetWindowLong(hwnd, GWL_EXSTYLE, exStyle | WS_EX_RTLREADING);
        SetWindowPos(hwnd, IntPtr.Zero, 0, 0, 0, 0, SWP_NOSIZE | SWP_NOMOVE | SWP_NOZORDER | SWP_FRAMECHANGED);
      }
    }

    /// <summary>
    /// Edits the window's system menu when the window is shown, using the two properties as
    /// switches.
    /// </summary>
    public class SystemMenuHelper
    {
      private const uint MF_BYCOMMAND = 0x00000000u;
      private const uint MF_GRAYED = 0x00000001u;
      private const uint MF_ENABLED = 0x00000000u;

      private const uint SC_SIZE = 0xF000;
      private const uint SC_RESTORE = 0xF120;
      private const uint SC_MINIMIZE = 0xF020;
      private const uint SC_MAXIMIZE = 0xF030;
      private const uint SC_CLOSE = 0xF060;

      private const int WM_SHOWWINDOW = 0x00000018;
      private const int WM_CLOSE = 0x00000010;

      private HwndSource _hwndSource;

      [DllImport("user32.dll")]
      private static extern IntPtr GetSystemMenu(IntPtr hWnd, bool bRevert);

      [DllImport("user32.dll")]
      private static extern bool EnableMenuItem(IntPtr hMenu, uint uIDEnableItem, uint uEnable);

      public bool DisableCloseButton { get; set; }

      public bool RemoveResizeMenu { get; set; }

      public SystemMenuHelper(Window window)
      {
        AddHook(window);
      }

      /// <summary>
      /// If the window has no presentation source yet, no hook is attached and both properties have
      /// no effect.
      /// </summary>
      private void AddHook(Window window)
      {
        // See if we have the HwndSource yet
        if (_hwndSource == null)
        {
          // Get the source
          _hwndSource = PresentationSource.FromVisual(window) as HwndSource;
          if (_hwndSource != null)
          {
            _hwndSource.AddHook(hwndSourceHook);
          }
        }
      }

      [DllImport("user32.dll")]
      private static extern bool RemoveMenu(IntPtr hMenu, uint uPosition, uint uFlags);

      /// <summary>
      /// GetSystemMenu with false returns the window's own menu copy, so the edits apply to this
      /// window only.
      /// </summary>
      private IntPtr hwndSourceHook(IntPtr hwnd, int msg, IntPtr wParam, IntPtr lParam, ref bool handled)
      {
        if (msg == WM_SHOWWINDOW)
        {
          IntPtr hMenu = GetSystemMenu(hwnd, false);
          if (hMenu != IntPtr.Zero)
          {
            if (DisableCloseButton)
            {
              EnableMenuItem(hMenu, SC_CLOSE, MF_GRAYED);
            }

            if (RemoveResizeMenu)
            {
              // With MF_BYCOMMAND, the second argument is a command ID rather than a menu
              // position, so removing an absent item changes nothing.
              RemoveMenu(hMenu, SC_RESTORE, MF_BYCOMMAND);
              RemoveMenu(hMenu, SC_SIZE, MF_BYCOMMAND);
              RemoveMenu(hMenu, SC_MINIMIZE, MF_BYCOMMAND);
              RemoveMenu(hMenu, SC_MAXIMIZE, MF_BYCOMMAND);
            }
          }
        }

        // The hook never sets handled, so each message, including WM_SHOWWINDOW, continues to
        // normal processing.
        return IntPtr.Zero;
      }
    }

    private class VISTA_WINDOW
    {
      [DllImport("dwmapi.dll")]
      public static extern int DwmIsCompositionEnabled(out bool enabled);

      /// <summary>
      /// Sequential layout keeps the field order left, right, top, bottom, which is the order
      /// DwmExtendFrameIntoClientArea expects.
      /// </summary>
      [StructLayout(LayoutKind.Sequential)]
      public struct MARGINS
      {
        public int cxLeftWidth;
        public int cxRightWidth;
        public int cyTopHeight;
        public int cyBottomHeight;
      }

      /// <summary>
      /// Returns an HRESULT where 0 means success, which is why the caller treats any other value
      /// as failure.
      /// </summary>
      [DllImport("DwmApi.dll")]
      public static extern int DwmExtendFrameIntoClientArea(IntPtr hwnd, ref MARGINS pMarInset);
    }

    #endregion
  }
}
