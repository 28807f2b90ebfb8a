// Stand-in for Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs: the tab now active and the one active
// before.
using System;

namespace Infragistics.Win.UltraWinTabControl
{
    public class ActiveTabChangedEventArgs : EventArgs
    {
        public ActiveTabChangedEventArgs(UltraTab tab, UltraTab previousActiveTab)
        {
            Tab = tab;
            PreviousActiveTab = previousActiveTab;
        }

        public UltraTab Tab { get; }

        public UltraTab PreviousActiveTab { get; }
    }
}
