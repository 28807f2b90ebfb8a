// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage: the page of controls that
// all tabs share; here it holds none and stays hidden.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabSharedControlsPage : Panel
    {
        public UltraTabSharedControlsPage()
        {
            Visible = false;
        }
    }
}
