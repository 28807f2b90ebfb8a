// Stand-in for Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs: the tab now selected and
// the one selected before.
using System;

namespace Infragistics.Win.UltraWinTabControl
{
    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(UltraTab tab, UltraTab previousSelectedTab)
        {
            Tab = tab;
            PreviousSelectedTab = previousSelectedTab;
        }

        public UltraTab Tab { get; }

        public UltraTab PreviousSelectedTab { get; }
    }
}
