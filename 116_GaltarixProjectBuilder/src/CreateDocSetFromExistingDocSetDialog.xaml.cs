/*
 * Code-behind for a WPF dialog window whose constructor only loads its XAML layout.
 */
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder
{
    public partial class CreateDocSetFromExistingDocSetDialog : Window
    {
        public CreateDocSetFromExistingDocSetDialog()
        {
            InitializeComponent();
        }
    }
}
