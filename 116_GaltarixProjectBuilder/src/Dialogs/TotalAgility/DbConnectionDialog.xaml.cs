/*
 * Code-behind for a connection dialog user control. After the view has loaded, keyboard focus
 * moves forward from the control into its tab order.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility;
using Galtarix.ProjectBuilder.DataIoManagement;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
	/// <summary>
	/// Interaction logic for ConnectionDialog.xaml
	/// </summary>
	public partial class NewConnectionDialog : UserControl
		{
		/// <summary>
		/// Constructor
		/// </summary>
		public NewConnectionDialog()
		{
			InitializeComponent();
        }

        private void OnViewLoaded(object sender, RoutedEventArgs e)
        {
            // Without this step, the dialog would open with no input focused.
            MoveFocus(new TraversalRequest(FocusNavigationDirection.Next));
        }
    }
}
