// Stand-in for Infragistics.Win.BeforeExitEditModeEventArgs: an editor is about to leave edit mode; setting
// Cancel keeps it in edit mode (and the focus in the editor).
using System.ComponentModel;

namespace Infragistics.Win
{
    public class BeforeExitEditModeEventArgs : CancelEventArgs
    {
    }
}
