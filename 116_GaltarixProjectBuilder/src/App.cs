using System;
using System.Windows;
using Galtarix.ProjectBuilder.Core.Classes.General;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder
{
    /// <summary>
    /// The start of the WPF designer: the same checks as the Windows Forms designer (clsAppStarter,
    /// its product, licence and expiry checks), then the main window with its services.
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

            new App().Run(applicationView);
        }
    }
}
