using System;
using System.Windows;
using Galtarix.Locator;
using Galtarix.ProjectBuilder.Core.Classes.General;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using Galtarix.ProjectBuilder.Legacy;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder
{
    /// <summary>
    /// The start of the WPF designer: the same checks as the Windows Forms designer (clsAppStarter,
    /// its product, licence and expiry checks), then the main window with its services; the locator
    /// dialogs reach the window through the application window of the locators (modInfo), as they
    /// reach the Windows Forms designer's main form.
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

            ServiceLocator.AddService(CommandLineArgumentsInterpreter.Interpret(args));

            var projectBuilderViewModel = new ProjectBuilderViewModel();
            var applicationView = new ApplicationView { DataContext = projectBuilderViewModel, MessageBoxTitle = modMain.m_IOEM.MsgBoxTitle, Title = modMain.m_IOEM.MsgBoxTitle };
            ServiceLocator.AddService<IProjectBuilderViewModel>(projectBuilderViewModel);
            ServiceLocator.AddService<IMainView>(applicationView);
            ServiceLocator.AddService<IProjectBuilderDialogService>(applicationView);
            modInfo.pApplicationWindow = new ApplicationWindowLegacy(projectBuilderViewModel, applicationView);

            new App().Run(applicationView);
        }
    }
}
