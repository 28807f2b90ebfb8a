using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
	/// <summary>
	/// Interaction logic for DatabaseNewSamplesDialog.xaml
	/// </summary>
	public partial class DatabaseNewSamplesDialog : UserControl
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public DatabaseNewSamplesDialog()
		{
			// This control has no code-behind logic; this call only builds the XAML elements.
			InitializeComponent();
		}
	}
}
