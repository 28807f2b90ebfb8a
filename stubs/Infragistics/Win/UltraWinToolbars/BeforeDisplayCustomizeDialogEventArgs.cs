// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs: setting Cancel keeps the
// customize dialog from showing.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeDisplayCustomizeDialogEventArgs : CancelEventArgs
    {
    }
}
