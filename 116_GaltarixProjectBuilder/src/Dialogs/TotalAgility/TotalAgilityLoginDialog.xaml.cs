/*
 * Code-behind for the login dialog. PasswordBox.Password cannot be bound, so this code keeps the
 * password fields and the view model in step by hand. Text typed into LoginPasswordTextBox is
 * copied into LoginPassword, and its change handler writes the value to
 * TotalAgilityLoginDialogModel.Password. On load, focus goes to the user box when no user is set.
 */
using System.Diagnostics.CodeAnalysis;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility;
using Galtarix.ProjectBuilder.DataIoManagement;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
    /// <summary>
    /// Interaction logic for TotalAgilityLoginDialog.xaml
    /// </summary>
    public partial class TotalAgilityLoginDialog : UserControl
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public TotalAgilityLoginDialog()
        {
            InitializeComponent();
        }

        private void LoginPasswordTextBox_OnTextChanged(object sender, RoutedEventArgs e)
        {
            // The null check covers events raised before the field is assigned. The comparison
            // skips redundant assignments, each of which would raise PasswordChanged again.
            if (LoginPasswordTextBox != null && LoginPassword.Password != LoginPasswordTextBox.Text)
            {
                LoginPassword.Password = LoginPasswordTextBox.Text;
            }
        } 
        
        private void PasswordBox_OnPasswordChanged(object sender, RoutedEventArgs e)
        {
            // If DataContext is not the login model, the password is not stored anywhere.
            var viewModel = DataContext as TotalAgilityLoginDialogModel;
            if (viewModel == null)
            {
                return;
            }
            viewModel.Password = LoginPassword.Password;
        }

        private void TotalAgilityLoginDialog_OnLoaded(object sender, RoutedEventArgs e)
        {
            SetFocus();
        }

        private void SetFocus()
        {
            var viewModel = DataContext as TotalAgilityLoginDialogModel;
            if (viewModel == null)
            {
                return;
            }
            // A null or empty user name focuses the user box; otherwise the password box is
            // focused.
            if (string.IsNullOrEmpty(viewModel.User))
            {
                UserTextBox.Focus();
            }
            else
            {
                LoginPassword.Focus();
            }
        }        
    }
}
