// Stand-in for Infragistics.Win.Misc.UltraExpandableGroupBoxPanel: the area inside an
// UltraExpandableGroupBox that holds its controls, a plain WinForms Panel.
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraExpandableGroupBoxPanel : Panel
    {
    }
}
