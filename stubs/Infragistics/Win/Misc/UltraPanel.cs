// Stand-in for Infragistics.Win.Misc.UltraPanel: a panel on the plain WinForms Panel; ClientArea is the panel itself.
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraPanel : Panel
    {
        public Control ClientArea
        {
            get { return this; }
        }
    }
}
