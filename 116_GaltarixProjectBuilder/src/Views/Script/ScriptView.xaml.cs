/*
 * Hosts a BASIC script editor ActiveX control inside a WPF view and drives it from a WPF menu bar.
 * On the first usable Loaded event the view creates the control, restores its saved OCX state and
 * applies editor settings from the ScriptEditor registry section. It then hands the raw control
 * object to the ScriptViewModel. Each menu click becomes one ExecuteMenuCommand call, and each
 * submenu asks the control, just before it opens, which items are enabled or checked. The
 * _lastMenuItem and _ignoreMenuItemClosed fields decide when focus goes back to the editor after a
 * menu closes. When the IsTotalAgility flag is set, a window hook removes listed names from the
 * editor's object and procedure dropdowns.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms.Integration;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media;
using Galtarix.OEM;
using Galtarix.ProjectBuilder.Classes;
using Galtarix.ProjectBuilder.Core.Classes.General;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.ProjectBuilder.Legacy;
using Galtarix.ProjectBuilder.Properties;
using Galtarix.Shared;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Transformation.Shared;
using Galtarix.WinWrapBasic;
using AxHost = System.Windows.Forms.AxHost;
using FontStyle = System.Drawing.FontStyle;

#pragma warning disable 108 // new keyword hiding

namespace Galtarix.ProjectBuilder.Views.Script
{
    /// <summary>
    /// Interaction logic for ScriptView.xaml
    /// </summary>
    public partial class ScriptView
    {
        #region constants

        /// <summary>
        /// Module name passed to the Help object built in the constructor; it selects the help
        /// section that HelpScriptDocumentation_Click shows.
        /// </summary>
        private const String MODULE_SHORTCUT_NAME = "SCRIPT";
        /// <summary>
        /// Fallback values passed to RegistryService.GetValue in LoadScriptSettings when a
        /// ScriptEditor entry is absent.
        /// </summary>
        private const int DFLT_FONT_SIZE = 10;
        private const string DFLT_FONT = "Courier New";
        /// <summary>
        /// File name joined to the entry assembly's directory in ShowApiHelp.
        /// </summary>
        private const string API_DOCU = "ApiDocu.chm";
        private const FontStyle DFLT_FONT_STYLE = FontStyle.Regular;
        private const int DFLT_TABWIDTH = 4;
        private const bool DFLT_VIEWTOOLBAR = true;
        private const bool DFLT_VIEWSTATUSBAR = true;
        private const bool DFLT_VIEWEDITBUTTONS = false;
        private const bool DFLT_VIEWALWAYSSPLIT = false;
        private const bool DFLT_EDITTABASSPACES = false;

        #endregion

        #region members

        // User settings, saved in registry
        private System.Drawing.Font m_UserFont = null;
        /// <summary>
        /// A snapshot of the editor settings, not a live binding: SaveScriptSettings refreshes
        /// these fields from the control's properties right before writing them, so menu check
        /// marks never feed the saved values.
        /// </summary>
        private string m_sFont;
        private int m_nSize;
        private FontStyle m_eStyle;
        private int m_nTabWidth;
        private bool m_bViewToolbar;
        private bool m_bViewStatusbar;
        private bool m_bViewEditButtons;
        private bool m_bViewAlwaysSplit;
        private bool m_bEditTabAsSpaces;

        #endregion

        #region instance variables

        /// <summary>
        /// The WinForms AxHost wrapper placed in Host; font, pause, run, visibility and command
        /// calls all go through it.
        /// </summary>
        private AxBasicIdeCtl _scriptAxControl;
        /// <summary>
        /// The underlying OCX object taken from the wrapper; only the view model receives it.
        /// </summary>
        private BasicIdeCtl _scriptControl;
        /// <summary>
        /// Loaded can be raised more than once for the same view, so this guard makes the setup in
        /// ScriptView_Loaded run a single time; it is set only after every step has succeeded.
        /// </summary>
        private bool _initialized;
        /// <summary>
        /// True only while ExecuteCommand runs a command with restoreFocus false, so that a menu
        /// Closed event raised during that command leaves focus where the command put it.
        /// </summary>
        private bool _ignoreMenuItemClosed;
        /// <summary>
        /// The menu most recently opened (a top-level menu or the tab-width submenu);
        /// MenuItem_Closed returns focus to the editor only when this menu closes.
        /// </summary>
        private MenuItem _lastMenuItem;

        #endregion

        #region private properties

        /// <summary>
        /// Static, so one resolved service is shared by all ScriptView instances after the first
        /// lookup.
        /// </summary>
        private static Core.Services.IRegistryService _registryService;

        private readonly Help _help;

        #endregion

        #region constructors

        public ScriptView()
        {
            InitializeComponent();

            // The user help path goes in as a delegate, so its value is read when Help invokes it,
            // not fixed at construction.
            var helpService = ServiceLocator.GetService<Core.Services.IHelpService>();
            _help = new Help(MODULE_SHORTCUT_NAME, helpService.DefaultHelpPath, () => helpService.UserHelpPath);
        }

        #endregion

        #region private properties

        private static Core.Services.IRegistryService RegistryService
        {
            // Resolved from the ServiceLocator on first access and cached in the static field.
            get { return _registryService ?? (_registryService = ServiceLocator.GetService<Core.Services.IRegistryService>()); }
        }

        #endregion

        #region view events

        /// <summary>
        /// Setup order matters: the control must exist before settings and menus can query it, and
        /// menus are initialized after settings so their checks reflect the applied tab width and
        /// options.
        /// </summary>
        private void ScriptView_Loaded(object sender, RoutedEventArgs e)
        {
            // The designer cannot host the ActiveX control, so nothing is created there.
            if (DesignerProperties.GetIsInDesignMode(this))
            {
                return;
            }

            if (_initialized)
            {
                return;
            }

            if (_scriptAxControl == null)
            {
                // OcxState is restored from the resources before the wrapper is assigned to Host,
                // so the saved state applies when the control is created.
                _scriptAxControl = new AxBasicIdeCtl();
                ((AxHost)_scriptAxControl).OcxState = (AxHost.State)Galtarix.ProjectBuilder.Properties.Resources.ResourceManager.GetObject("BasicIdeCtl.OcxState");
                Host.Child = _scriptAxControl;
            }

            if (_scriptControl == null)
            {
                // GetOcx gives the COM object behind the wrapper; if it yields null, the next
                // check returns without setting _initialized, and a later Loaded event tries
                // again.
                _scriptControl = (BasicIdeCtl)((AxHost)_scriptAxControl).GetOcx();
            }

            if (_scriptControl == null)
            {
                return;
            }

            // The hook searches for child windows of the editor, so it is installed only here,
            // after the control is hosted.
            if (modMain.m_IOEM.IsTotalAgility)
            {
                AddHook();
            }

            LoadScriptSettings();

            InitializeMenus();

            // DataContext is expected to be a ScriptViewModel; the cast is not guarded.
            var vm = (ScriptViewModel)DataContext;

            vm.SetScriptControl(_scriptControl);

            _initialized = true;
        }

        private void ScriptView_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            // Logs every key, then delegates to the public HandlePreviewKeyDown, which outside
            // code can also call.
            Console.WriteLine("ScriptView_PreviewKeyDown " + e.Key + " " + e.SystemKey + " " + e.Handled);

            HandlePreviewKeyDown(e);
        }

        /// <summary>
        /// Trace for View &gt; Tab Width &gt; 6. Opening View sets _lastMenuItem to miView, and
        /// opening Tab Width sets it to miViewTabWidth. The submenu's Closed is ignored below;
        /// View's Closed then matches the special case, clears the field and refocuses the editor.
        /// </summary>
        private void MenuItem_Closed(object sender, RoutedEventArgs e)
        {
            if (Equals(sender, miViewTabWidth))
            {
                // _lastMenuItem is important, but we need to wait
                // until its Submenu is closed before we clear it
                return;
            }

            // Nothing is open in this view's menus, so focus is left alone.
            if (_lastMenuItem == null)
            {
                return;
            }

            // Closed events for other items (for example nested items) are ignored unless they
            // belong to the tracked menu.
            if (!Equals(_lastMenuItem, sender) && !(Equals(sender, miView) && Equals(_lastMenuItem, miViewTabWidth)))
            {
                return;
            }

            _lastMenuItem = null;

            if (!_ignoreMenuItemClosed)
            {
                SetFocusToScriptControl();
            }
        }

        /// <summary>
        /// Each Opened handler re-queries the control right before the menu shows, because enabled
        /// and checked states change as the user edits and debugs.
        /// </summary>
        private void File_Opened(object sender, RoutedEventArgs e)
        {
            InitializeFileMenu();
            _lastMenuItem = miFile;
        }

        private void Edit_Opened(object sender, RoutedEventArgs e)
        {
            InitializeEditMenu();
            _lastMenuItem = miEdit;
        }

        private void View_Opened(object sender, RoutedEventArgs e)
        {
            InitializeViewMenu();

            // Keeps the tab-width submenu as the tracked item if it was opened last, so the
            // closing sequence in MenuItem_Closed still recognises it.
            if (_lastMenuItem != miViewTabWidth)
            {
                _lastMenuItem = miView;
            }
        }

        private void ViewTabWidth_Opened(object sender, RoutedEventArgs e)
        {
            InitializeViewTabWidthMenu();
            _lastMenuItem = miViewTabWidth;
        }

        private void Debug_Opened(object sender, RoutedEventArgs e)
        {
            InitializeDebugMenu();
            _lastMenuItem = miDebug;
        }

        private void Help_Opened(object sender, RoutedEventArgs e)
        {
            InitializeHelpMenu();
            _lastMenuItem = miHelp;
        }
        #endregion

        #region file menu event handlers

        /// <summary>
        /// Menu Click handlers forward one command each to the control through ExecuteCommand,
        /// which by default returns focus to the editor afterwards.
        /// </summary>
        private void FilePrint_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdFilePrint);
        }

        private void FilePrintSetup_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdFilePrintSetup);
        }

        private void FileClose_Click(object sender, RoutedEventArgs e)
        {
            // Close does not close the window itself; it asks, via the messenger, for the
            // ScriptViewModel's UI to be hidden.
            Messenger.Default.Send(new SetUiVisibilityMessage(typeof(ScriptViewModel), false));
        }

        #endregion

        #region edit menu event handlers

        private void EditUndo_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbcmdSingleUndo);
        }

        private void EditRedo_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbcmdSingleRedo);
        }

        private void EditCut_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbcmdSingleCut);
        }

        private void EditCopy_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbcmdSingleCopy);
        }

        private void EditPaste_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbcmdSinglePaste);
        }

        private void EditDelete_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdSingleDelete);
        }

        private void EditSelectAll_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdSingleSelectAll);
        }

        private void EditIndent_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdIndent);
        }

        private void EditOutdent_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdOutdent);
        }

        private void EditTabAsSpaces_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdTabAsSpaces);
        }

        private void EditFind_Click(object sender, RoutedEventArgs e)
        {
            // Find, Replace, Complete Word and Parameter Info pass false, so focus is not pulled
            // back to the host after the control opens its own dialog or popup.
            ExecuteCommand(BasicCmdConstants.vbCmdFind, false);
        }

        private void EditReplace_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdReplace, false);
        }

        private void EditAgain_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdFindAgain);
        }

        private void EditCompleteWord_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdCompleteWord, false);
        }

        private void EditParameterInfo_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdParameterInfo, false);
        }

        private void EditUserDialog_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdNewUserDialog);
        }

        private void EditReferences_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdReferences);
        }

        private void EditProperties_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdProperties);
        }

        #endregion

        #region view menu event handlers

        private void ViewImmediate_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdImmedWnd);
        }

        private void ViewWatch_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdWatchWnd);
        }

        private void ViewStack_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdStackWnd);
        }

        private void ViewLoaded_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdLoadedWnd);
        }

        private void ViewToolbar_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdToolbar);
        }

        private void ViewStatusbar_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdStatusbar);
        }

        private void ViewEditButtons_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdEditTools);
        }

        private void ViewAlwaysSplit_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdAlwaysSplit);
        }

        private void ViewFont_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdSingleFont);
        }

        /// <summary>
        /// The tab width comes from the clicked item's header text: a header of "6" selects width
        /// 6. A source that is not a MenuItem, or a header that is not a numeric string, is
        /// ignored.
        /// </summary>
        private void ViewTabWidthN_Click(object sender, RoutedEventArgs e)
        {
            var mi = e.Source as MenuItem;

            if (mi == null)
            {
                return;
            }

            var s = mi.Header as string;

            if (s == null)
            {
                return;
            }

            int i;

            if (!int.TryParse(s, out i))
            {
                return;
            }

            SelectTabWidth(i);
            SetFocusToScriptControl();
        }

        /// <summary>
        /// Focusing the WindowsFormsHost alone does not place keyboard focus inside the hosted
        /// control; TabInto moves it into the hosted WinForms content.
        /// </summary>
        private void SetFocusToScriptControl()
        {
            Host.Focus();

            Host.TabInto(new TraversalRequest(FocusNavigationDirection.Last));
        }

        #endregion

        #region debug menu event handlers

        private void DebugStepInfo_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdStepInto);
        }

        private void DebugStepOver_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdStepOver);
        }

        private void DebugStepOut_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdStepOut);
        }

        private void DebugStepToCursor_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdStepToCursor);
        }

        private void DebugToggleBreak_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdToggleBreak);
        }

        private void DebugClearAllBreaks_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdClearAllBreaks);
        }

        private void DebugQuickWatch_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdQuickWatch);
        }

        private void DebugAddWatch_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdAddWatch);
        }

        private void DebugBrowse_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdBrowse);
        }

        private void DebugSetNextStatement_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdSetNextStatement);
        }

        private void DebugShowNextStatement_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdShowNextStmt);
        }

        #endregion

        #region help event handlers

        private void HelpEditorHelp_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdEditorHelp);
        }

        private void HelpLanguageHelp_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdContextHelp);
        }

        private void HelpScriptDocumentation_Click(object sender, RoutedEventArgs e)
        {
            // help for script section - module SCRIPT
            _help.Show(0);

            SetFocusToScriptControl();
        }

        private void HelpApiDocumentation_Click(object sender, RoutedEventArgs e)
        {
            ShowApiHelp();

            SetFocusToScriptControl();
        }

        private void HelpTopicSearch_Click(object sender, RoutedEventArgs e)
        {
            ExecuteCommand(BasicCmdConstants.vbCmdSingleHelp);
        }

        #endregion

        #region public methods

        public void Activated()
        {
            SetFocusToScriptControl();
        }

        public void Deactivated()
        {
            // Moving focus to the WPF menu takes it out of the hosted editor when the view is no
            // longer active.
            ScriptMenu.Focus();
        }

        /// <summary>
        /// Outcomes: if the script is not paused, settings are saved and true is returned. If
        /// paused and the close did not start inside the script, the user is told to stop it and
        /// false is returned. If paused and it did start inside, the user is asked, and only Yes
        /// stops the run and allows the close.
        /// </summary>
        public bool CanClose(bool closeWindowTriggeredFromWithin)
        {
            // Check whether Pause button is pressed
            if (_scriptAxControl.Pause)
            {
                // Either the user is trying to close a window from within the
                // script or he is trying to manually close the script editor
                // window while a script is still on pause.

                if (!closeWindowTriggeredFromWithin)
                {
                    // The message box only informs the user; the close is refused whatever the
                    // user clicks.
                    System.Windows.MessageBox.Show(ScriptView_lng.MESSAGE_PleaseStopScriptFirst, modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.None);
                    return false;
                }
                var result = System.Windows.MessageBox.Show(ScriptView_lng.AskStopScript, modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.YesNoCancel, MessageBoxImage.Question);
                // No and Cancel both refuse the close and leave the script paused.
                if (result != MessageBoxResult.Yes)
                {
                    return false;
                }

                // stop script
                _scriptAxControl.Run = false;
            }

            // Settings are written only on a close that goes ahead; refused closes save nothing.
            SaveScriptSettings();

            return true;
        }

        public void HandlePreviewKeyDown(KeyEventArgs e)
        {
            // Shift+F1 opens context help and plain F1 opens topic search; the event is not marked
            // handled, so other handlers still see the key.
            if (e.Key == Key.F1)
            {
                ExecuteCommand(Galtarix.Shared.Keyboard.ShiftKeyPressed() ? BasicCmdConstants.vbCmdContextHelp : BasicCmdConstants.vbCmdSingleHelp);
            }
        }

        #endregion

        #region private methods

        /// <summary>
        /// Each value is read from the ScriptEditor registry section. When a numeric or style TryParse
        /// fails its out value becomes 0, not the default set just before. For example, an unreadable
        /// Size gives a 0-point size, and an unreadable TabWidth gives 0, which SelectTabWidth
        /// turns into width 4.
        /// </summary>
        private void LoadScriptSettings()
        {
            m_sFont = RegistryService.GetValue(eRegistrySection.ScriptEditor, "Font", DFLT_FONT);
            m_nSize = DFLT_FONT_SIZE;
            int.TryParse(RegistryService.GetValue(eRegistrySection.ScriptEditor, "Size", DFLT_FONT_SIZE.ToString()), out m_nSize);
            m_eStyle = DFLT_FONT_STYLE;
            // Style is written back as its integer value, and Enum.TryParse accepts numbers as
            // well as names: Bold|Italic saved as "3" reads back as Bold|Italic.
            Enum.TryParse(RegistryService.GetValue(eRegistrySection.ScriptEditor, "Style", DFLT_FONT_STYLE.ToString()), out m_eStyle);
            m_UserFont = new System.Drawing.Font(m_sFont, m_nSize, m_eStyle);
            // The font is applied to the control before the tab width command is sent.
            _scriptAxControl.Font = m_UserFont;
            m_nTabWidth = DFLT_TABWIDTH;
            int.TryParse(RegistryService.GetValue(eRegistrySection.ScriptEditor, "TabWidth", DFLT_TABWIDTH.ToString()), out m_nTabWidth);
            // SelectTabWidth both sets the submenu check marks and sends the width command to the
            // control.
            SelectTabWidth(m_nTabWidth);
            // Flags accept both the "1"/"0" form written by Save and the "True"/"False" word form.
            m_bViewToolbar = ParseFlag(RegistryService.GetValue(eRegistrySection.ScriptEditor, "Toolbar", DFLT_VIEWTOOLBAR.ToString()), DFLT_VIEWTOOLBAR);
            miViewToolbar.IsChecked = m_bViewToolbar;
            m_bViewStatusbar = ParseFlag(RegistryService.GetValue(eRegistrySection.ScriptEditor, "Statusbar", DFLT_VIEWSTATUSBAR.ToString()), DFLT_VIEWSTATUSBAR);
            miViewStatusbar.IsChecked = m_bViewStatusbar;
            m_bViewEditButtons = ParseFlag(RegistryService.GetValue(eRegistrySection.ScriptEditor, "EditButtons", DFLT_VIEWEDITBUTTONS.ToString()), DFLT_VIEWEDITBUTTONS);
            miViewEditButtons.IsChecked = m_bViewEditButtons;
            m_bViewAlwaysSplit = ParseFlag(RegistryService.GetValue(eRegistrySection.ScriptEditor, "AlwaysSplit", DFLT_VIEWALWAYSSPLIT.ToString()), DFLT_VIEWALWAYSSPLIT);
            miViewAlwaysSplit.IsChecked = m_bViewAlwaysSplit;
            m_bEditTabAsSpaces = ParseFlag(RegistryService.GetValue(eRegistrySection.ScriptEditor, "TabAsSpaces", DFLT_EDITTABASSPACES.ToString()), DFLT_EDITTABASSPACES);
            miEditTabAsSpaces.IsChecked = m_bEditTabAsSpaces;
        }

        /// <summary>
        /// Tries bool.TryParse first (case-insensitive "True"/"False"), then any integer, where
        /// every nonzero value means true: "2" gives true and "0" false. Any other text, such as
        /// "yes" or an empty string, gives dflt.
        /// </summary>
        private static bool ParseFlag(string value, bool dflt)
        {
            bool b;
            if (bool.TryParse(value, out b))
            {
                return b;
            }
            int n;
            if (int.TryParse(value, out n))
            {
                return n != 0;
            }
            return dflt;
        }

        /// <summary>
        /// Values come from the control's live properties, because the control's own toolbar and
        /// commands can change them without going through this view's menus.
        /// </summary>
        private void SaveScriptSettings()
        {
            m_UserFont = _scriptAxControl.Font;
            m_sFont = m_UserFont.Name;
            // The cast drops the fraction, so a 10.5-point font is saved as 10 and comes back as
            // 10.
            m_nSize = (int)m_UserFont.Size;
            m_eStyle = m_UserFont.Style;
            m_bViewToolbar = _scriptAxControl.ToolbarVisible;
            m_nTabWidth = _scriptAxControl.TabWidth;
            m_bViewStatusbar = _scriptAxControl.StatusVisible;
            m_bViewEditButtons = _scriptAxControl.EditTools;
            m_bViewAlwaysSplit = _scriptAxControl.AlwaysSplit;
            m_bEditTabAsSpaces = _scriptAxControl.TabAsSpaces;

            RegistryService.SetValue(eRegistrySection.ScriptEditor, "Font", m_sFont);
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "Size", m_nSize.ToString());
            // Written as the integer form of the style flags, which LoadScriptSettings parses back
            // with Enum.TryParse.
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "Style", ((int)m_eStyle).ToString());
            // Flags are saved as "1"/"0", one of the forms ParseFlag accepts.
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "Toolbar", m_bViewToolbar ? "1" : "0");
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "TabWidth", m_nTabWidth.ToString());
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "Statusbar", m_bViewStatusbar ? "1" : "0");
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "EditButtons", m_bViewEditButtons ? "1" : "0");
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "AlwaysSplit", m_bViewAlwaysSplit ? "1" : "0");
            RegistryService.SetValue(eRegistrySection.ScriptEditor, "TabAsSpaces", m_bEditTabAsSpaces ? "1" : "0");
        }

        /// <summary>
        /// For 1 to 8, exactly one submenu item is checked. Any other value checks none, yet still
        /// sends the width-4 command, so the check marks and the control can disagree until the
        /// submenu is used.
        /// </summary>
        private void SelectTabWidth(int i)
        {
            miViewTabWidth1.IsChecked = i == 1;
            miViewTabWidth2.IsChecked = i == 2;
            miViewTabWidth3.IsChecked = i == 3;
            miViewTabWidth4.IsChecked = i == 4;
            miViewTabWidth5.IsChecked = i == 5;
            miViewTabWidth6.IsChecked = i == 6;
            miViewTabWidth7.IsChecked = i == 7;
            miViewTabWidth8.IsChecked = i == 8;

            BasicCmdConstants cmd;

            switch (i)
            {
                case 1:
                    cmd = BasicCmdConstants.vbCmdTabWidth1;
                    break;
                case 2:
                    cmd = BasicCmdConstants.vbCmdTabWidth2;
                    break;
                case 3:
                    cmd = BasicCmdConstants.vbCmdTabWidth3;
                    break;
                case 4:
                    cmd = BasicCmdConstants.vbCmdTabWidth4;
                    break;
                case 5:
                    cmd = BasicCmdConstants.vbCmdTabWidth5;
                    break;
                case 6:
                    cmd = BasicCmdConstants.vbCmdTabWidth6;
                    break;
                case 7:
                    cmd = BasicCmdConstants.vbCmdTabWidth7;
                    break;
                case 8:
                    cmd = BasicCmdConstants.vbCmdTabWidth8;
                    break;
                default:
                    cmd = BasicCmdConstants.vbCmdTabWidth4;
                    break;
            }

            ExecuteCommand(cmd);
        }

        private static void ShowApiHelp()
        {
            // The directory is everything before the last backslash of the entry assembly's
            // location: a location of dir\app.exe gives dir\ApiDocu.chm.
            var exePath = Assembly.GetEntryAssembly().Location;
            var appPath = exePath.Substring(0, exePath.LastIndexOf("\\"));
            var path = string.Format("{0}\\{1}", appPath, API_DOCU);
            modHelp.ShowCHMHelp(0, 0, modMain.m_IOEM.MsgBoxTitle, path);
        }

        /// <summary>
        /// With restoreFocus true, focus goes back to the editor after the command. With false,
        /// _ignoreMenuItemClosed is raised only for the length of the command call.
        /// </summary>
        private void ExecuteCommand(BasicCmdConstants command, bool restoreFocus = true)
        {
            if (!restoreFocus)
            {
                _ignoreMenuItemClosed = true;
            }

            _scriptAxControl.ExecuteMenuCommand((short)command);

            if (!restoreFocus)
            {
                _ignoreMenuItemClosed = false;
            }

            if (restoreFocus)
            {
                SetFocusToScriptControl();
            }
        }

        /// <summary>
        /// Called once from ScriptView_Loaded so menu states are right before the first open; later
        /// refreshes come from the Opened handlers.
        /// </summary>
        private void InitializeMenus()
        {
            InitializeFileMenu();
            InitializeEditMenu();
            InitializeViewMenu();
            InitializeViewTabWidthMenu();
            InitializeDebugMenu();
            InitializeHelpMenu();
        }

        private void InitializeEditMenu()
        {
            Enable_Menu(miEditUndo, BasicCmdConstants.vbcmdSingleUndo);
            Enable_Menu(miEditRedo, BasicCmdConstants.vbcmdSingleRedo);
            Enable_Menu(miEditCut, BasicCmdConstants.vbcmdSingleCut);
            Enable_Menu(miEditCopy, BasicCmdConstants.vbcmdSingleCopy);
            Enable_Menu(miEditPaste, BasicCmdConstants.vbcmdSinglePaste);
            Enable_Menu(miEditDelete, BasicCmdConstants.vbCmdSingleDelete);
            Enable_Menu(miEditSelectAll, BasicCmdConstants.vbCmdSingleSelectAll);
            Enable_Menu(miEditIndent, BasicCmdConstants.vbCmdIndent);
            Enable_Menu(miEditOutdent, BasicCmdConstants.vbCmdOutdent);
            Enable_Menu(miEditTabAsSpaces, BasicCmdConstants.vbCmdTabAsSpaces);
            Enable_Menu(miEditFind, BasicCmdConstants.vbCmdFind);
            Enable_Menu(miEditReplace, BasicCmdConstants.vbCmdReplace);
            Enable_Menu(miEditAgain, BasicCmdConstants.vbCmdFindAgain);
            Enable_Menu(miEditCompleteWord, BasicCmdConstants.vbCmdCompleteWord);
            Enable_Menu(miEditParameterInfo, BasicCmdConstants.vbCmdParameterInfo);
            Enable_Menu(miEditUserDialog, BasicCmdConstants.vbCmdNewUserDialog);
            Enable_Menu(miEditReferences, BasicCmdConstants.vbCmdReferences);
            Enable_Menu(miEditProperties, BasicCmdConstants.vbCmdProperties);
            Check_Menu(miEditTabAsSpaces, BasicCmdConstants.vbCmdTabAsSpaces);
        }

        private void InitializeFileMenu()
        {
            // Print Setup and Close both take their enabled state from the print command, not from
            // commands of their own.
            Enable_Menu(miFilePrint, BasicCmdConstants.vbCmdFilePrint);
            Enable_Menu(miFilePrintSetup, BasicCmdConstants.vbCmdFilePrint);
            Enable_Menu(miFileClose, BasicCmdConstants.vbCmdFilePrint);
        }

        private void InitializeViewMenu()
        {
            Enable_Menu(miViewImmediate, BasicCmdConstants.vbCmdImmedWnd);
            Enable_Menu(miViewWatch, BasicCmdConstants.vbCmdWatchWnd);
            Enable_Menu(miViewStack, BasicCmdConstants.vbCmdStackWnd);
            Enable_Menu(miViewLoaded, BasicCmdConstants.vbCmdLoadedWnd);
            Enable_Menu(miViewToolbar, BasicCmdConstants.vbCmdToolbar);
            Enable_Menu(miViewStatusbar, BasicCmdConstants.vbCmdStatusbar);
            Enable_Menu(miViewEditButtons, BasicCmdConstants.vbCmdEditTools);
            Enable_Menu(miViewAlwaysSplit, BasicCmdConstants.vbCmdAlwaysSplit);
            Enable_Menu(miViewFont, BasicCmdConstants.vbCmdSingleFont);
            Check_Menu(miViewImmediate, BasicCmdConstants.vbCmdImmedWnd);
            Check_Menu(miViewWatch, BasicCmdConstants.vbCmdWatchWnd);
            Check_Menu(miViewStack, BasicCmdConstants.vbCmdStackWnd);
            Check_Menu(miViewLoaded, BasicCmdConstants.vbCmdLoadedWnd);
            Check_Menu(miViewToolbar, BasicCmdConstants.vbCmdToolbar);
            Check_Menu(miViewStatusbar, BasicCmdConstants.vbCmdStatusbar);
            Check_Menu(miViewEditButtons, BasicCmdConstants.vbCmdEditTools);
            Check_Menu(miViewAlwaysSplit, BasicCmdConstants.vbCmdAlwaysSplit);
        }

        private void InitializeViewTabWidthMenu()
        {
            Enable_Menu(miViewTabWidth1, BasicCmdConstants.vbCmdTabWidth1);
            Enable_Menu(miViewTabWidth2, BasicCmdConstants.vbCmdTabWidth2);
            Enable_Menu(miViewTabWidth3, BasicCmdConstants.vbCmdTabWidth3);
            Enable_Menu(miViewTabWidth4, BasicCmdConstants.vbCmdTabWidth4);
            Enable_Menu(miViewTabWidth5, BasicCmdConstants.vbCmdTabWidth5);
            Enable_Menu(miViewTabWidth6, BasicCmdConstants.vbCmdTabWidth6);
            Enable_Menu(miViewTabWidth7, BasicCmdConstants.vbCmdTabWidth7);
            Enable_Menu(miViewTabWidth8, BasicCmdConstants.vbCmdTabWidth8);
        }

        private void InitializeDebugMenu()
        {
            Enable_Menu(miDebugStepInto, BasicCmdConstants.vbCmdStepInto);
            Enable_Menu(miDebugStepOver, BasicCmdConstants.vbCmdStepOver);
            Enable_Menu(miDebugStepOut, BasicCmdConstants.vbCmdStepOut);
            Enable_Menu(miDebugStepToCursor, BasicCmdConstants.vbCmdStepToCursor);
            Enable_Menu(miDebugToggleBreak, BasicCmdConstants.vbCmdToggleBreak);
            Enable_Menu(miDebugClearAllBreaks, BasicCmdConstants.vbCmdClearAllBreaks);
            Enable_Menu(miDebugQuickWatch, BasicCmdConstants.vbCmdQuickWatch);
            Enable_Menu(miDebugAddWatch, BasicCmdConstants.vbCmdAddWatch);
            Enable_Menu(miDebugBrowse, BasicCmdConstants.vbCmdBrowse);
            Enable_Menu(miDebugSetNextStatement, BasicCmdConstants.vbCmdSetNextStatement);
            Enable_Menu(miDebugShowNextStatement, BasicCmdConstants.vbCmdShowNextStmt);
        }

        private void InitializeHelpMenu()
        {
            Enable_Menu(miHelpEditor, BasicCmdConstants.vbCmdEditorHelp);
            Enable_Menu(miHelpLanguage, BasicCmdConstants.vbCmdContextHelp);
            Enable_Menu(miHelpTopicSearch, BasicCmdConstants.vbCmdSingleHelp);
        }

        /// <summary>
        /// IsEnabled mirrors the control's own view of whether the command can run now.
        /// </summary>
        private void Enable_Menu(MenuItem mi, BasicCmdConstants command)
        {
            mi.IsEnabled = _scriptAxControl.IsMenuCommandEnabled((short)command);
        }

        /// <summary>
        /// Sets the check mark from the control and also returns that state.
        /// </summary>
        private bool Check_Menu(MenuItem mi, BasicCmdConstants command)
        {
            if (_scriptAxControl.IsMenuCommandChecked((short)command))
            {
                mi.IsChecked = true;
                return true;
            }
            mi.IsChecked = false;

            return false;
        }

        /// <summary>
        /// Mirrors the Win32 CWPRETSTRUCT (result, lParam, wParam, message, hwnd); the field order
        /// must match the native layout for Marshal.PtrToStructure to read it correctly.
        /// </summary>
        struct CwpRetStruct
        {
            internal IntPtr LongResult;
            internal IntPtr LongParam;
            internal IntPtr WordParam;
            internal uint Message;
            internal IntPtr WindowsHandle;
        }

        /// <summary>
        /// Exact, case-sensitive names removed from the object dropdown (first list) and the
        /// procedure dropdown (second list) while the hook is installed.
        /// </summary>
        private static readonly List<string> ObjectBlacklist = new List<string> { "Batch", "DocumentReview", "ValidationForm", "ValidationPanel", "VerificationForm", "VerificationPanel" };
        private static readonly List<string> ProcedureBlacklist = new List<string> { "AnnotationCreated", "AnnotationSaved", "BeforeCustomMenuDropDown", "CustomMenuClicked", "InitializeBatch", "Validate", "Validated", "ValidateDocument" };

        /// <summary>
        /// Window class names passed to FindWindowEx: the outer dropdown class, and the standard
        /// combo box found inside each one.
        /// </summary>
        private const string FancyComboBoxClassName = "WinWrapFancyCombobox.9";
        private const string ComboBoxWindowClassName = "ComboBox";

        /// <summary>
        /// Win32 combo box messages: add a string, and delete the string at a given index.
        /// </summary>
        private const int CB_ADDSTRING = 0x143;
        private const int CB_DELETESTRING = 0x144;

        [DllImport("user32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern IntPtr FindWindowEx(IntPtr hwndParent, IntPtr hwndChildAfter, string lpszClass, string lpszWindow);

        [DllImport("user32.dll", SetLastError = true)]
        private static extern IntPtr GetWindow(IntPtr hWnd, uint Cmd);

        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern IntPtr SendMessage(IntPtr hWnd, uint Msg, IntPtr wParam, IntPtr lParam);

        /// <summary>
        /// Inner combo box windows of the first and second dropdowns, found in AddHook;
        /// OnHookInvoked compares message targets against them.
        /// </summary>
        private IntPtr _comboHandle1;
        private IntPtr _comboHandle2;
        private LocalWindowsHook _hook;

        /// <summary>
        /// FindWindowEx with fancyHandle1 as the child-after argument finds the next dropdown of
        /// that class, so the first one is the object list and the second the procedure list. The
        /// hook is of the call-window-procedure-return kind, so it sees each message after the
        /// combo box has processed it.
        /// </summary>
        private void AddHook()
        {
            var parentHandle = GetFancyParentHandle();
            var fancyHandle1 = FindWindowEx(parentHandle, IntPtr.Zero, FancyComboBoxClassName, null);
            var fancyHandle2 = FindWindowEx(parentHandle, fancyHandle1, FancyComboBoxClassName, null);
            _comboHandle1 = FindWindowEx(fancyHandle1, IntPtr.Zero, ComboBoxWindowClassName, null);
            _comboHandle2 = FindWindowEx(fancyHandle2, IntPtr.Zero, ComboBoxWindowClassName, null);

            _hook = new LocalWindowsHook(HookType.CallWindowsProcedureReturn);

            _hook.Install();
            _hook.HookInvoked += OnHookInvoked;
        }

        /// <summary>
        /// Hook that removes blacklisted entries from the object and procedure dropdowns.
        /// </summary>
        private void OnHookInvoked(object sender, HookEventArgs e)
        {
            // LongParam of the hook arguments points to the CWPRETSTRUCT; every message is
            // decoded, but only additions of strings go further.
            var cwp = (CwpRetStruct)Marshal.PtrToStructure(e.LongParam, typeof(CwpRetStruct));
            if (cwp.Message != CB_ADDSTRING)
            {
                return;
            }

            // For CB_ADDSTRING, lParam points to the added text, read here as an ANSI string.
            var item = Marshal.PtrToStringAnsi(cwp.LongParam);
            if (cwp.WindowsHandle == _comboHandle1)
            {
                if (ObjectBlacklist.Contains(item))
                {
                    // Because the hook runs after the add, LongResult holds the index the combo
                    // box gave the new string. If "Batch" was inserted at index 2, deleting index
                    // 2 removes exactly that entry.
                    SendMessage(_comboHandle1, CB_DELETESTRING, cwp.LongResult, IntPtr.Zero);
                }
            }
            else if (cwp.WindowsHandle == _comboHandle2)
            {
                if (ProcedureBlacklist.Contains(item))
                {
                    SendMessage(_comboHandle2, CB_DELETESTRING, cwp.LongResult, IntPtr.Zero);
                }
            }
        }

        /// <summary>
        /// Safe to call before AddHook or more than once: with no hook, or one not installed, it
        /// returns at once; otherwise it unsubscribes before uninstalling.
        /// </summary>
        internal void RemoveHook()
        {
            if (_hook == null || !_hook.IsInstalled)
            {
                return;
            }

            _hook.HookInvoked -= OnHookInvoked;
            _hook.Uninstall();
        }

        private IntPtr GetFancyParentHandle()
        {
            // The HwndSource of this visual gives the Win32 handle of its host window, the
            // starting point of the walk below.
            var parSource = (HwndSource)PresentationSource.FromVisual(this);
            var parHandle = parSource.Handle;
            // Walks first child, then that window's first child, then the next sibling of the
            // latter; IntPtr.Zero is returned when either child step finds nothing.
            var childHandle = GetWindow(parHandle, 5); // GW_CHILD = 5
            if (childHandle != IntPtr.Zero)
            {
                childHandle = GetWindow(childHandle, 5); // GW_CHILD = 5

                if (childHandle != IntPtr.Zero)
                {
                    return GetWindow(childHandle, 2); // GW_HWNDNEXT = 2
                }
            }

            return IntPtr.Zero;
        }

        /// <summary>
        /// Tracking Tools as well lets MenuItem_Closed return focus to the editor when that menu
        /// closes.
        /// </summary>
        private void Tools_OnSubmenuOpened(object sender, RoutedEventArgs e)
        {
            _lastMenuItem = miTools;
        }
        #endregion
    }
}
