/*
 * Code-behind for a merge-project dialog user control. Once the view has loaded, keyboard focus
 * moves forward from the control, so the user can start typing straight away.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.ProjectBuilder.DataIoManagement;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
	/// <summary>
	/// Interaction logic for MergeProjectDialog.xaml
	/// </summary>
	public partial class MergeProjectDialog : UserControl
	{
		/// <summary>
		/// MergeProjectDialog constructor
		/// </summary>
		public MergeProjectDialog()
		{
			InitializeComponent();
        }

        private void OnViewLoaded(object sender, RoutedEventArgs e)
        {
            MoveFocus(new TraversalRequest(FocusNavigationDirection.Next));
        }
    }
}
