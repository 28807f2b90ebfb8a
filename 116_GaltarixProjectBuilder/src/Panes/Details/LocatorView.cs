using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms.Integration;
using Galtarix.Cascade.Project;
using Galtarix.Locator;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// The details of a locator: the dialog of the locator's method (found by 119's field definition
    /// control as the Windows Forms designer finds it), shown in the pane. The locator dialogs reach
    /// the shell through the application window (ApplicationWindowLegacy), which hands the active
    /// document to the dialog shown here.
    /// </summary>
    public class LocatorView : UserControl, ILocatorDialogService
    {
        public string FriendlyName => "Locator view";

        /// <summary>The dialog shown; null until a locator's dialog was started.</summary>
        public ILocatorDialog LocatorDialog { get; private set; }

        /// <summary>
        /// Shows the dialog of the locator node (none for null): the locator of its class in the
        /// open project, on the designer's document viewer (the application window's).
        /// </summary>
        public void Update(Galtarix.ProjectBuilder.Core.ProjectTree.ILocator locator)
        {
            Content = null;
            LocatorDialog = null;
            if (locator != null)
            {
                var project = Galtarix.Shared.WPF.Classes.ServiceLocator.GetService<Galtarix.ProjectBuilder.Core.ViewModels.Project.IProjectViewModel>().CscProject;
                ShowLocator(project, locator.Class.CscClass, locator.CscLocatorDef, modInfo.pApplicationWindow.GetDocViewer());
            }
        }

        /// <summary>Starts and shows the dialog of the locator's method (of its script where it has none).</summary>
        public void ShowLocator(CscProject project, CscClass cscClass, CscLocatorDef locator, IDocumentViewer viewer)
        {
            if (locator.LocatorMethod == null && !locator.FireScriptEvent)
            {
                MessageBox.Show(LocatorView_lng.NoLocatorMethod, modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.Information);
                return;
            }

            var type = locator.LocatorMethod != null ? locator.LocatorMethod.Name : "Script";
            var dialog = ctlFieldDef.CreateLocatorDialog(type);
            LocatorDialog = dialog as ILocatorDialog;
            if (LocatorDialog == null)
            {
                MessageBox.Show(string.Format(LocatorView_lng.CreateInstanceFailed, type), LocatorView_lng.LocatorLoadErrorTitle, MessageBoxButton.OK, MessageBoxImage.Error);
                return;
            }

            var form = (System.Windows.Forms.Form)dialog;
            form.TopLevel = false;
            form.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            Content = new WindowsFormsHost { Child = form };
            // A trainable locator's dialog trains its knowledge bases on the document set open in the designer.
            var documentSet = Galtarix.Shared.WPF.Classes.ServiceLocator.GetService<Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder.IProjectBuilderViewModel>()
                ?.DocSetManagementViewModel?.ActiveDocSetViewModel?.DocumentSet;
            LocatorDialog.Start(project, cscClass, new List<string>(), locator, viewer, documentSet);
            form.Show();
        }
    }
}
