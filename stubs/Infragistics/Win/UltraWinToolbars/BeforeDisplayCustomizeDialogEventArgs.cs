// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs: raised before the
// toolbars' customize dialog shows; a handler may cancel.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeDisplayCustomizeDialogEventArgs : CancelEventArgs
    {
    }

    public delegate void BeforeDisplayCustomizeDialogEventHandler(object sender, BeforeDisplayCustomizeDialogEventArgs e);
}
