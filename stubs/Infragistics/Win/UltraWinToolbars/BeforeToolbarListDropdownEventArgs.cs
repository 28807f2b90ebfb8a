// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs: raised before the list of
// toolbars drops down; a handler may cancel.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeToolbarListDropdownEventArgs : CancelEventArgs
    {
    }

    public delegate void BeforeToolbarListDropdownEventHandler(object sender, BeforeToolbarListDropdownEventArgs e);
}
