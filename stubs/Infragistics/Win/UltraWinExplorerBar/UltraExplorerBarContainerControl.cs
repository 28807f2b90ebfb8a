// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl: the page control of a group.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarContainerControl : Panel
    {
    }
}
