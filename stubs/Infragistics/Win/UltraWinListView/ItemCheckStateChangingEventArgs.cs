// Stand-in for Infragistics.Win.UltraWinListView.ItemCheckStateChangingEventArgs: the item whose check box is about to change and its new state; a cancel keeps the old one.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class ItemCheckStateChangingEventArgs : CancelEventArgs
    {
        public ItemCheckStateChangingEventArgs(UltraListViewItem item, CheckState newValue)
        {
            Item = item;
            NewValue = newValue;
        }

        public UltraListViewItem Item { get; }

        public CheckState NewValue { get; }
    }
}
