/*
 * Hosts the main window bound to a UxRootViewModel, hands the view model this window's native
 * handle, and puts a confirmation step in front of closing.
 */
using Galtarix.Bootstrapper.Ux.ViewModels;
using System.ComponentModel;
using System.Windows;
using System.Windows.Interop;

namespace Galtarix.Bootstrapper.Ux.TotalAgilityUI
{
    public partial class MainWindowTotalAgility
    {
        public MainWindowTotalAgility(UxRootViewModel viewModel)
        {
            InitializeComponent();
            DataContext = viewModel;
            viewModel.ViewWindowHandle = new WindowInteropHelper(this).Handle;

            WindowStartupLocation = WindowStartupLocation.CenterScreen;

            // Hook to the closing event.
            Closing += OnClosing;
        }
        private void OnClosing(object sender, CancelEventArgs e)
        {
            // Closing goes ahead without a prompt when the DataContext is not a UxRootViewModel or
            // the view model reports it is already ready to close.
            if (!(DataContext is UxRootViewModel vm) || vm.IsReadyToClose)
            {
                return;
            }

            var result = vm.AskForCanClose();
            // The close is cancelled unless the user answers Yes and the view model still allows
            // closing after that answer.
            if (result != MessageBoxResult.Yes || !vm.CanClose)
            {
                e.Cancel = true;
            }
        }

    }
}
