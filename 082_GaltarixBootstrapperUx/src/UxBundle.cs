/*
 * Entry point of the Burn bootstrapper application. Run installs a process-wide exception handler,
 * captures the current dispatcher and builds the shared BootstrapperModel in static properties;
 * UxEngine reads that model through UxBundle.BootstrapperModel. It then logs the command, checks
 * for a pending reboot and requires a mutex name from the manifest. If the name is missing, it
 * quits with -1. Otherwise, unless the bundle runs as a related bundle or an embedded repair, it
 * tries to take the single-instance mutex. Full display starts the WPF window on the dispatcher;
 * any other display runs the silent workflow. Either way, the engine finally quits with the stored
 * execution result.
 */
using System;
using System.Diagnostics;
using System.Threading;
using System.Windows.Threading;
using Galtarix.Bootstrapper.Ux.Interfaces;
using Galtarix.Bootstrapper.Ux.Manifest;
using Galtarix.Bootstrapper.Ux.StateInfo;
using Galtarix.Bootstrapper.Ux.TotalAgilityUI;
using Galtarix.Bootstrapper.Ux.UI;
using Galtarix.Bootstrapper.Ux.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public class UxBundle : BootstrapperApplication
    {
        public static Dispatcher Dispatcher { get; private set; }
        /// <summary>
        /// Static and settable, so UxEngine can reach CurrentState and Logger through it; it is
        /// assigned in Run.
        /// </summary>
        public static IBootstrapperModel BootstrapperModel { get; set; }
        public static MainWindow View { get; private set; }
        public static MainWindowTotalAgility View2 { get; private set; }
        
        protected override void Run()
        {
            DebugMode.ShowBox("Please attach with a debugger now :)");  // attach here the debugger

            // Registered before the model is built, so exceptions thrown during construction are
            // also logged and end the process with exit code 1.
            AppDomain.CurrentDomain.UnhandledException += CatchUnhandledException;
            Engine.Log(LogLevel.Standard, "Starting the TD bundle UX.");
            Engine.Log(LogLevel.Standard, "CurrentUICulture: " + Thread.CurrentThread.CurrentUICulture.Name);
                                    
            Dispatcher = Dispatcher.CurrentDispatcher;
            BootstrapperModel = new BootstrapperModel(this);
            global::Galtarix.Bootstrapper.Ux.BootstrapperModel.LogCommand(BootstrapperModel.UxCommand, BootstrapperModel.Logger);
            BootstrapperModel.InstallBlocks.CheckForRebootPending(BootstrapperModel.UxCommand.ResumeType);

            // Without a mutex name, the run shows a message box, quits with -1 and returns before
            // the normal Engine.Quit below.
            if (BootstrapperModel.Manifest.UxMutex == null)
            {
                BootstrapperModel.Logger.Log(LogLevel.Error, "Cannot continue without the mutex name being set. Configure the <CustomTable Id=\"UxMutex\" ...> in the WiX project.");
                System.Windows.MessageBox.Show(Strings.UxBundle_Run_The_UxMutex_does_not_seem_to_be_configured__Please_adapt_the_Bootstrapper_project_, Strings.UxBundle_Run_Configuration_is_missing_);
                Engine.Quit(-1);
                return;
            }

            // The using block disposes the instance only after the interactive or silent path has
            // fully returned.
            using (var mutex = new UniqueInstallerInstance(BootstrapperModel.Manifest.UxMutex.Name))
            {
                if (!BundleIsRunAsRelatedBundle())
                {
                    // Takes InstallBlocks, which the silent path checks before it starts
                    // detection.
                    mutex.TryToGetMutex(BootstrapperModel.InstallBlocks);
                }

                // Only Display.Full gets the window; None, Passive and Embedded all take the
                // silent path.
                if (BootstrapperModel.UxCommand.Display == Display.Full)
                {
                    StartInteractiveUx();
                }
                else
                {
                    StartSilently();
                }
            }
            
            // The exit code is the numeric value of the Result that the chosen path stored in
            // CurrentState.
            Engine.Quit((int)BootstrapperModel.CurrentState.BundleExecutionResult);
        }

        private void CatchUnhandledException(object sender, UnhandledExceptionEventArgs e)
        {
            // Logging failures are swallowed, so the finally block still reaches
            // Environment.Exit(1) whether or not logging succeeds.
            try
            {
                DebugMode.ShowBox(string.Format("Caught unhandled exception. Terminating now; {0}", e.IsTerminating)); // attach here the debugger
                Engine.Log(LogLevel.Error, string.Format("Caught unhandled exception, terminating now: {0} ", e.IsTerminating));
                var exception = e.ExceptionObject as Exception;
                if (exception != null)
                {
                    Engine.Log(LogLevel.Error, string.Format("Exception message: {0},Stacktrace: {1}", exception.Message, exception.StackTrace));
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Environment.Exit(1);
            }
        }

        /// <summary>
        /// Returns true in two cases: any relation other than None, or a Repair launch with
        /// Embedded display. Every other launch must compete for the mutex.
        /// </summary>
        private bool BundleIsRunAsRelatedBundle()
        {
            if (!BootstrapperModel.IsRunAsRelatedBundleWithRelation(RelationType.None))
            {
                BootstrapperModel.Logger.Log(LogLevel.Verbose, "This bundle is called as a related bundle (happens e.g. in upgrade situations). It can therefore run next to other installer instances.");
                return true;
            }

            if (
                BootstrapperModel.UxCommand.LaunchAction == LaunchAction.Repair &&
                BootstrapperModel.UxCommand.Display == Display.Embedded /* repair mode */)
            {
                BootstrapperModel.Logger.Log(LogLevel.Verbose, "This bundle is called in repair mode / embedded display which happens when removing a fix pack, so we have to allow it to run.");
                return true;
            }

            return false;
        }

        private void StartSilently()
        {
            // Disposing the SilentInstallation detaches its handlers and disposes the
            // InstallerModel created here.
            using (var installation = new SilentInstallation(new InstallerModel(BootstrapperModel), BootstrapperModel.Logger))
            {
                var runner = new SilentInstallationRunner(installation);
                runner.Run();
            }
        }

        private void StartInteractiveUx()
        {
            using (var viewModel = new UxRootViewModel(BootstrapperModel, new DialogService()))
            {
                viewModel.EngineMayInstall = CanEngineInstall();
                viewModel.Initialize();

                StartTotalAgilityViewModel(viewModel);
               
                // Blocks until the window's Closed handler calls InvokeShutdown; the view model is
                // disposed only after that.
                Dispatcher.Run();
            }
        }
        
        private bool CanEngineInstall()
        {
            // Returns true unconditionally, so EngineMayInstall is always true.
            return true;
        }
        
        private void StartTotalAgilityViewModel(UxRootViewModel viewModel)
        {
            View2 = new MainWindowTotalAgility(viewModel);
            // Closing the window ends the dispatcher loop in StartInteractiveUx, which lets Run
            // reach Engine.Quit.
            View2.Closed += (sender, e) => Dispatcher.InvokeShutdown();
            View2.Loaded += (sender, e) => Engine.CloseSplashScreen();
            View2.Show();
        }
    }
}
