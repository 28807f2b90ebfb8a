using System.ComponentModel;
using System.Windows;
using Galtarix.Bootstrapper.Ux.ViewModels;

namespace Galtarix.Bootstrapper.Ux.UI
{
    public partial class MainWindow
    {
        public MainWindow(InstallerModel viewModel)
        {
            InitializeComponent();
            DataContext = viewModel;
            // The handle is read straight after InitializeComponent, before the window is shown.
            viewModel.ViewWindowHandle = new System.Windows.Interop.WindowInteropHelper(this).Handle;

            WindowStartupLocation = WindowStartupLocation.CenterScreen;

            // Hook to the closing event.
            Closing += OnClosing;
        }

        /// <summary>
        ///  Handle ViewModel cancellations for the Closing event via the Cancel property of the
        ///  CancelEventArgs.  The CancelEventArgs.Cancel value is initialized to false.  If the view model's
        ///  CanClose is false when the user tries to close, set the CancelEventArgs's Cancel to true to stop the close.
        /// </summary>
        /// <param name="sender">The MainWindow.</param>
        /// <param name="e">Event args that contain a Cancel field.</param>
        private void OnClosing(object sender, CancelEventArgs e)
        {
            // With no UxRootViewModel as DataContext, closing is never blocked.
            if (!(DataContext is UxRootViewModel vm))
            {
                return;
            }

            // Cancel starts as false, so this alone decides whether the close goes ahead.
            e.Cancel = !vm.CanClose;
        }
    }
}
