using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations;
using Galtarix.ProjectBuilder.Core.ViewModels.Project;
using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
using Galtarix.ProjectBuilder.Panes.ProjectTree;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder
{
    /// <summary>
    /// The designer's main window: the project tree beside the viewer pane, whose host shows the
    /// document viewer or a locator's own viewer, the details pane (the dialog of the locator
    /// selected in the tree) and the extraction benchmark pane. It is the designer's main view, its
    /// dialog service and the window that 119's benchmark control disables while it runs.
    /// </summary>
    public partial class ApplicationView : Window, IMainView, IProjectBuilderDialogService, IDisable
    {
        private dlgSimpleProgress _progressDialog;

        private readonly ProjectTreeSelection _treeSelection;

        public ApplicationView(ProjectTreeSelection treeSelection)
        {
            InitializeComponent();
            _treeSelection = treeSelection;
            _treeSelection.SelectionRequested += nodes => ProjectTree.SelectedNodes = nodes.ToList();
            ProjectTree.SelectionChanged += OnProjectTreeSelectionChanged;
            // The documents list asks so for the viewer pane (a document double-clicked, the benchmark's document shown).
            Messenger.Default.Register<SetUiVisibilityMessage>(this, message =>
            {
                if (message.ViewModelType == typeof(ViewerViewModel))
                {
                    ViewerPane.Visibility = message.IsVisible ? Visibility.Visible : Visibility.Collapsed;
                }
            });
        }

        /// <summary>Shows the project's tree: the project node, expanded down to its classes.</summary>
        public void ShowProject(Project project)
        {
            ProjectTree.Clear();
            ProjectTree.Nodes.Add(new ProjectTreeNode(project, null));
            ProjectTree.ExpandDefaultItems();
        }

        /// <summary>
        /// The tree's selection becomes the project tree selection; a single locator shows its
        /// dialog in the details pane, as the details pane shows a locator.
        /// </summary>
        private void OnProjectTreeSelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {
            _treeSelection.SelectedItems = ProjectTree.SelectedNodes.Cast<ProjectTreeNode>().Select(treeNode => treeNode.Node).ToList();
            if (_treeSelection.SelectedItems.Count == 1 && _treeSelection.SelectedItem is ILocator locator)
            {
                MyLocatorView.Update(locator);
            }
        }

        public void Enable()
        {
            IsEnabled = true;
        }

        public void Disable()
        {
            IsEnabled = false;
        }

        public void SetGUIEnabled(bool enabled)
        {
            IsEnabled = enabled;
        }

        public string FriendlyName => "Main view";

        public string MessageBoxTitle { get; set; }

        public object GetDataContext()
        {
            return DataContext;
        }

        public object GetWindow()
        {
            return this;
        }

        public void SetMouseWaiting(bool waiting)
        {
            Mouse.OverrideCursor = waiting ? Cursors.Wait : null;
        }

        public bool GetMouseWaiting()
        {
            return Mouse.OverrideCursor == Cursors.Wait;
        }

        public void GetPaneScreenRectangle(string paneName, out int x, out int y, out int width, out int height)
        {
            var pane = (FrameworkElement)FindName(paneName);
            var topLeft = pane.PointToScreen(new Point(0, 0));
            x = (int)topLeft.X;
            y = (int)topLeft.Y;
            width = (int)pane.ActualWidth;
            height = (int)pane.ActualHeight;
        }

        public MessageBoxResult ShowMessageBox(string text, MessageBoxButton buttons, MessageBoxImage image)
        {
            return MessageBox.Show(this, text, MessageBoxTitle, buttons, image);
        }

        public string ShowInputBox(string text, string defaultValue, string caption)
        {
            return Galtarix.Shared.InputDialog.InputBox(text, caption, defaultValue);
        }

        public void ShowProgressDialog(string title, string message, int maximum, bool canCancel, bool isIndeterminate, int showDelay,
            int minimumDisplayTime, Window owner = null, string details = "", bool showProgressValue = true,
            bool allowMinimize = false, bool topMost = false, bool keepOpen = false)
        {
            HideProgressDialog();
            _progressDialog = new dlgSimpleProgress { Title = title, Message = message, Min = 0, Max = Math.Max(maximum, 1), TopMost = topMost };
            Galtarix.Shared.WPF.Tools.SetOwner(_progressDialog, owner ?? this);
            _progressDialog.Show();
        }

        public void UpdateProgressDialog(int value)
        {
            if (_progressDialog != null)
            {
                _progressDialog.Value = value;
                System.Windows.Forms.Application.DoEvents();
            }
        }

        public void UpdateProgressDialogSettings(string title, string message, bool isIndeterminate, bool showProgressValue)
        {
            if (_progressDialog != null)
            {
                _progressDialog.Title = title;
                _progressDialog.Message = message;
            }
        }

        public bool ProgressDialogIsCanceled()
        {
            return _progressDialog != null && _progressDialog.IsCanceled;
        }

        public void HideProgressDialog()
        {
            _progressDialog?.Close();
            _progressDialog = null;
        }

        /// <summary>The designer's web help on the topic, where the product's settings put it (as 119's dialogs show it).</summary>
        public void ShowWebHelp(int helpId)
        {
            Galtarix.Shared.modHelp.ShowWebHelp(helpId, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain.m_IOEM.RegSection), "HelpRootPath", MessageBoxTitle);
        }

        /// <summary>119's project settings dialog over the open project, on the tab named (the first one where it has no such tab).</summary>
        public bool ShowProjectSettings(string tab)
        {
            var project = ServiceLocator.GetService<IProjectViewModel>().Project.CscProject;
            var allowUpdateDocuments = false;
            object menuCustomization = null;
            return new dlgProjectSettings().ShowOptionsDialog(project, new Microsoft.VisualBasic.Collection(), new MetaWindowWPF(this),
                tab, null, ref menuCustomization, ref allowUpdateDocuments) == System.Windows.Forms.DialogResult.OK;
        }
    }
}
