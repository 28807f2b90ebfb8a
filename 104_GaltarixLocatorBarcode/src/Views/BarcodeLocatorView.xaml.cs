using System.Windows.Controls;

namespace Galtarix.Locator.Barcode.Views
{
    /// <summary>
    /// The barcode locator dialog: its tabs, on the dialog's view model.
    /// </summary>
    public partial class BarcodeLocatorView : UserControl
    {
        public BarcodeLocatorView()
        {
            InitializeComponent();
        }
    }
}
