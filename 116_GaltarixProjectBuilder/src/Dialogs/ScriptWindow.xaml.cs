/*
 * A script window that is hidden rather than closed, and that also serves as the dialog service
 * for the script UI. Any close that CloseScriptWindow did not start is cancelled and turned into a
 * message to hide the ScriptViewModel UI. PrepareScriptWindow shows and hides the window once
 * off-screen. ShowScriptWindow restores the layout from the registry section RS_WINDOW_SCRIPT, and
 * HideScriptWindow writes it back through SaveLayout. The title follows
 * SetScriptWindowTitleMessage.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.Classes.General;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;
using Microsoft.VisualBasic;
using Ookii.Dialogs.Wpf;
using Galtarix.ProjectBuilder.Core.ViewModels.Script;
using Galtarix.Shared.WPF.Services;
using Galtarix.Shared.WPF.SendKeys.InputSimulator;

namespace Galtarix.ProjectBuilder.Dialogs
{

  /// <summary>
  /// Interaction logic for ScriptWindow.xaml
  /// </summary>
  public partial class ScriptWindow : IScriptWindowDialogService
  {
    /// <summary>
    /// Set only by CloseScriptWindow, so that the Closing handler lets that one close through.
    /// </summary>
    private bool _allowClose;

    #region Layout Properties

    /// <summary>
    /// The layout fields cache the last values loaded from or saved to the registry.
    /// </summary>
    private int _height;

    private int _width;

    private int _top;

    private int _left;

    private int _windowState;

    #endregion

    #region Services

    /// <summary>
    /// Static and resolved on first access, so all instances share one service.
    /// </summary>
    private static IRegistryService _registryService;

    private static IRegistryService RegistryService
    {
      get { return _registryService ?? (_registryService = ServiceLocator.GetService<IRegistryService>()); }
    }

    #endregion

    #region Default Constants

    /// <summary>
    /// Default value for height
    /// </summary>
    private const int DFLT_HEIGHT = 450;

    /// <summary>
    /// Default value for width
    /// </summary>
    private const int DFLT_WIDTH = 500;

    /// <summary>
    /// Default value for top
    /// </summary>
    private const int DFLT_TOP = 100;

    /// <summary>
    /// Default value for left
    /// </summary>
    private const int DFLT_LEFT = 100;

    /// <summary>
    /// Default value for window state
    /// </summary>
    private const int DFLT_WINDOWSTATE = (int)WindowState.Normal;

    #endregion

    public ScriptWindow()
    {
      InitializeComponent();

      Messenger.Default.Register<SetScriptWindowTitleMessage>(
        this, (data => { Title = data.title; }));
    }

    public bool CanCloseScriptWindow()
    {
      // Passes false, while HideScriptWindow passes true for the same check.
      return ScriptView.CanClose(false);
    }

    private void ScriptWindow_Closing(object sender, CancelEventArgs e)
    {
      // Without this flag the close is cancelled below, and the window and its view stay alive for
      // reuse.
      if (_allowClose) return;

      Messenger.Default.Send(new SetUiVisibilityMessage(typeof(ScriptViewModel), false));
      e.Cancel = true;
    }

    public void PrepareScriptWindow()
    {
      // Detaches the owner and keeps the window off the taskbar while it is briefly shown at zero
      // size, 10000 units to the left, so no flash is seen; the taskbar entry is turned back on
      // afterwards.
      Owner = null;
      ShowInTaskbar = false;

      Left = -10000;
      Top = 0;
      Width = 0;
      Height = 0;

      Show();
      Hide();
      ShowInTaskbar = true;
    }

    public void ShowScriptWindow()
    {
      // A window that is already visible is only activated; the layout is not reloaded.
      if (IsVisible)
      {
            Activate();
      }
      else
      {
          // Each value is read as a string with its default and parsed, so int.Parse throws if a
          // stored value is not an integer. On first use no values exist, and the window opens at
          // 100,100 with size 500 by 450 in the Normal state.
          _left =
        int.Parse(RegistryService.GetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Left",
                                  DFLT_LEFT.ToString()));
      _top =
        int.Parse(RegistryService.GetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Top",
                                  DFLT_TOP.ToString()));
      _width =
        int.Parse(RegistryService.GetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Width",
                                  DFLT_WIDTH.ToString()));
      _height =
        int.Parse(RegistryService.GetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Height",
                                  DFLT_HEIGHT.ToString()));
      _windowState =
        int.Parse(RegistryService.GetValue(eRegistrySection.RS_WINDOW_SCRIPT, "WindowState",
                                  DFLT_WINDOWSTATE.ToString()));

      Left = _left;
      Top = _top;
      Width = _width;
      Height = _height;
      // The stored integer is cast back to the enum: 0 Normal, 1 Minimized, 2 Maximized.
      WindowState = (WindowState)_windowState;
      Tools.MakeSureWindowIsVisible(this, 200);
       
      Show();
      Activate();

      InvalidateVisual();

        InputSimulator.SimulateKeyPress(VirtualKeyCode.LEFT); // simulate LEFT key press
      }


    }

    public void HideScriptWindow()
    {
      // Nothing happens when the window is hidden already, or when ScriptView refuses to close;
      // the layout is then not saved either.
      if (!IsVisible) return;
        
      if (!ScriptView.CanClose(true)) return;

      this.Hide();
      SaveLayout();
    }

    public void CloseScriptWindow()
    {
      // The flag is set before Close so that the Closing handler does not cancel. RemoveHook and
      // Close still run even if HideScriptWindow declined to hide.
      _allowClose = true;
      HideScriptWindow();
      ScriptView.RemoveHook();
      this.Close();
    }

    private void SaveLayout()
    {
      // The double-to-int casts truncate, so a Width of 500.7 is stored as 500.
      _left = (int)this.Left;
      _top = (int)this.Top;
      _width = (int)this.Width;
      _height = (int)this.Height;
      _windowState = (int)this.WindowState;

      RegistryService.SetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Left", _left.ToString());
      RegistryService.SetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Top", _top.ToString());
      RegistryService.SetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Width", _width.ToString());
      RegistryService.SetValue(eRegistrySection.RS_WINDOW_SCRIPT, "Height", _height.ToString());
      RegistryService.SetValue(eRegistrySection.RS_WINDOW_SCRIPT, "WindowState", _windowState.ToString());
    }

    private void ScriptWindow_PreviewKeyDown(object sender, KeyEventArgs e)
    {
      // Forwards the tunnelling key event to ScriptView before child controls handle it.
      ScriptView.HandlePreviewKeyDown(e);
    }

    private void ScriptWindow_KeyDown(object sender, KeyEventArgs e)
    {
      
    }

    private void ScriptWindow_Activated(object sender, EventArgs e)
    {
      ScriptView.Activated();
    }

    private void ScriptWindow_Deactivated(object sender, EventArgs e)
    {
      //To avoid show dirty text on the script tab after activation and pass extension events need to redraw tab header before deactivate
      ScriptView.Deactivated();
    }

    public string GetPathByFolderBrowserDialog()
    {
      var folderBrowserDialog = new VistaFolderBrowserDialog();

      var result = folderBrowserDialog.ShowDialog(this);
      // A cancelled dialog returns false or null, which yields an empty string, so callers test
      // for empty.
      if (result != true)
      {
        return string.Empty;
      }

      return folderBrowserDialog.SelectedPath;
    }

    public string FriendlyName
    {
      // Returns the interface name "IScriptWindowDialogService".
      get { return typeof (IScriptWindowDialogService).Name; }
    }


    #region Implementation of IBaseDialogService

    public MessageBoxResult ShowMessageBox(string text, MessageBoxButton buttons, MessageBoxImage image)
    {
      // Uses MessageBoxTitle as the caption, and it stays null until someone sets it.
      return MessageBox.Show(text, MessageBoxTitle, buttons, image);
    }

    public string ShowInputBox(string text, string defaultValue, string caption)
    {
      // InputBox takes the prompt, then the title, then the default, so caption and defaultValue
      // swap places here; it returns an empty string when the user cancels.
      return Interaction.InputBox(text, caption, defaultValue);
    }

    public string MessageBoxTitle { get; set; }

    #endregion


  }

}
