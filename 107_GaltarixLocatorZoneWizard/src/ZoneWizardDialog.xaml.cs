namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using System.Runtime.InteropServices;
  using System.Windows;
  using System.Windows.Interop;

  using Galtarix.Locator.ZoneWizard.Interactions;
  using Galtarix.Shared.WPF.Classes;
  using Galtarix.Locator.ZoneWizard.Interfaces;

  /// <summary>
  /// Interaction logic for ZoneWizardDialog.xaml.
  /// </summary>
  public partial class ZoneWizardDialog : Window
  {
    #region private members

    /// <summary>
    /// This style is set to the Window object to remove the minimize button from the window.
    /// </summary>
    private const int WINDOW_STYLE = -16;
    /// <summary>
    /// -16 selects the window style for GetWindowLong and SetWindowLong; the two constants are the
    /// maximize and minimize box style bits.
    /// </summary>
    private const int MAXIMIZE_ICON = 0x10000;
    private const int MINIMIZE_ICON = 0x20000;
    #endregion

    #region public Methods

    /// <summary>
    /// Initializes a new instance of the <see cref="ZoneWizardDialog"/> class.
    /// </summary>
    public ZoneWizardDialog()
    {
      this.InitializeComponent();
      // In the constructor the window handle usually does not exist yet, so the style change is
      // normally deferred to SourceInitialized.
      WindowLoad();
    }
    #endregion

    #region Method added to Support Maximize/restore and no-minimize properties of the window

    /// <summary>
    /// Contains the necessary imports to compile native calls from user32.dll.
    /// </summary>
    static class NativeMethods
    {
      [DllImport("user32.dll", EntryPoint = "GetWindowLong")]
      internal static extern int GetWindowLong(IntPtr hWnd, int index);

      [DllImport("user32.dll", EntryPoint = "SetWindowLong")]
      internal static extern int SetWindowLong(IntPtr hWnd, int index, int newLong);
    }

    /// <summary>
    /// Loads the window style attributes set upon the resources
    /// </summary>
    private void WindowLoad()
    {
      // The handle stays zero until the native window has been created.
      IntPtr hWnd = new WindowInteropHelper(this).Handle;

      if (hWnd == IntPtr.Zero)
      {
        this.SourceInitialized += OnSourceInitialized;
      }
      else
      {
        UpdateWindowStyle(hWnd);
      }
    }

    /// <summary>
    /// Updates the window styles on source initialized.
    /// </summary>
    /// <param name="sender">The sender of the event.</param>
    /// <param name="e">The event data.</param>
    private static void OnSourceInitialized(object sender, EventArgs e)
    {
      var window = (Window)sender;

      IntPtr hWnd = new WindowInteropHelper(window).Handle;

      UpdateWindowStyle(hWnd);
      // The handler detaches itself after its single use.
      window.SourceInitialized -= OnSourceInitialized;
    }

    /// <summary>
    /// Updates the window styles.
    /// </summary>
    /// <param name="hWnd">The handle of the window.</param>
    private static void UpdateWindowStyle(IntPtr hWnd)
    {
      int style = NativeMethods.GetWindowLong(hWnd, WINDOW_STYLE);
      // Only the minimize box bit is cleared, so maximize and restore stay available.
      style = style & (~MINIMIZE_ICON);
      NativeMethods.SetWindowLong(hWnd, WINDOW_STYLE, style);
    }
    #endregion

    /// <summary>
    /// Called when the window is loaded.
    /// </summary>
    /// <param name="sender">The sender of the event.</param>
    /// <param name="e">The event data.</param>
    private void ZoneWizardDialog_OnLoaded(object sender, RoutedEventArgs e)
    {
      LoadDialogLayout();
    }

    /// <summary>
    /// Loads the dialog layout.
    /// </summary>
    private void LoadDialogLayout()
    {
      // Upgrade runs only while the flag is set. The cleared flag is persisted by the Save in
      // SaveDialogLayout.
      if (Properties.Settings.Default.UpgradeRequired)
      {
        Properties.Settings.Default.Upgrade();
        Properties.Settings.Default.UpgradeRequired = false;
      }

      var left = Properties.Settings.Default.Left;
      var top = Properties.Settings.Default.Top;
      var width = Properties.Settings.Default.Width;
      var height = Properties.Settings.Default.Height;

      Screen.ToVisible(ref left, ref top, ref width, ref height);
      Left = left;
      Top = top;
      Width = width;
      Height = height;

      // The state is applied after the bounds, so a maximized dialog restores to the bounds set
      // just above.
      WindowState = Properties.Settings.Default.WindowState;
    }

    /// <summary>
    /// Called when the window is closed.
    /// </summary>
    /// <param name="sender">The sender of the event.</param>
    /// <param name="e">The event data.</param>
    private void ZoneWizardDialog_OnClosed(object sender, EventArgs e)
    {
      SaveDialogLayout();
    }

    /// <summary>
    /// Saves the dialog layout.
    /// </summary>
    private void SaveDialogLayout()
    {
      // Save persists every setting, including the cleared UpgradeRequired flag.
      Properties.Settings.Default.WindowState = WindowState;
      Properties.Settings.Default.Left = Left;
      Properties.Settings.Default.Top = Top;
      Properties.Settings.Default.Width = Width;
      Properties.Settings.Default.Height = Height;
      Properties.Settings.Default.Save();
    }
  }
}
