/*
 * Code-behind for a WPF user control whose constructor only builds the content declared in its
 * XAML.
 */
using Galtarix.Shared.WPF;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
    /// <summary>
    /// Interaction logic for AzureLoginDialog.xaml
    /// </summary>
    public partial class AzureLoginDialog : UserControl
    {
        public AzureLoginDialog()
        {
            // Without this call, the controls declared in the XAML are never created.
            InitializeComponent();
        }
    }
}
