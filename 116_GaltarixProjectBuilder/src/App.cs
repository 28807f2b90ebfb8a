using System;
using System.Windows;
using Galtarix.Locator;
using Galtarix.ProjectBuilder.Core.Classes.General;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.Project;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using Galtarix.ProjectBuilder.Legacy;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder
{
    /// <summary>
    /// The start of the WPF designer: the same checks as the Windows Forms designer (clsAppStarter,
    /// its product, licence and expiry checks), then the main window with its services and the
    /// project given on the command line; the locator dialogs reach the window through the
    /// application window of the locators (modInfo), as they reach the Windows Forms designer's
    /// main form.
    /// </summary>
    public class App : Application
    {
        [STAThread]
        public static void Main(string[] args)
        {
            if (!clsAppStarter.LaunchWPF())
            {
                return;
            }

            var commandLine = CommandLineArgumentsInterpreter.Interpret(args);
            ServiceLocator.AddService(commandLine);

            var projectBuilderViewModel = new ProjectBuilderViewModel();
            var treeSelection = new ProjectTreeSelection();
            ServiceLocator.AddService<IProjectBuilderViewModel>(projectBuilderViewModel);
            ServiceLocator.AddService<IProjectViewModel>(projectBuilderViewModel.ProjectViewModel);
            ServiceLocator.AddService<ISharedViewModel>(projectBuilderViewModel.ProjectViewModel);
            ServiceLocator.AddService<IProjectTreeSelection>(treeSelection);

            var applicationView = new ApplicationView(treeSelection) { DataContext = projectBuilderViewModel, MessageBoxTitle = modMain.m_IOEM.MsgBoxTitle, Title = modMain.m_IOEM.MsgBoxTitle };
            ServiceLocator.AddService<IMainView>(applicationView);
            ServiceLocator.AddService<IProjectBuilderDialogService>(applicationView);
            ServiceLocator.AddService<ILocatorDialogService>(applicationView.MyLocatorView);
            // The document viewer's adapter, through which the locator dialogs show documents (as the viewer pane sets it).
            projectBuilderViewModel.ViewerViewModel.DocumentViewerLegacy = new DocumentViewerLegacy(applicationView.DocumentViewer, projectBuilderViewModel.ViewerViewModel);
            ServiceLocator.AddService<IViewerLegacy>(projectBuilderViewModel.ViewerViewModel.DocumentViewerLegacy);
            modInfo.pApplicationWindow = new ApplicationWindowLegacy(projectBuilderViewModel, applicationView);

            // The project that the designer was started with.
            if (commandLine.ProjectFilePath != null)
            {
                projectBuilderViewModel.ProjectViewModel.Open(commandLine.ProjectFilePath);
                applicationView.ShowProject(projectBuilderViewModel.ProjectViewModel.Project);
            }

            new App().Run(applicationView);
        }
    }
}
