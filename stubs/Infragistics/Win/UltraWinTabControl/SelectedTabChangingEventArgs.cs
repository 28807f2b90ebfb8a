// Stand-in for Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs: the tab about to be selected;
// a handler that cancels keeps the selected tab.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinTabControl
{
    public class SelectedTabChangingEventArgs : CancelEventArgs
    {
        public SelectedTabChangingEventArgs(UltraTab tab)
        {
            Tab = tab;
        }

        public UltraTab Tab { get; }
    }
}
