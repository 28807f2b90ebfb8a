// Stand-in for Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs: the item of an UltraListView that was
// double-clicked.
using System;

namespace Infragistics.Win.UltraWinListView
{
    public class ItemDoubleClickEventArgs : EventArgs
    {
        public ItemDoubleClickEventArgs(UltraListViewItem item)
        {
            Item = item;
        }

        public UltraListViewItem Item { get; }
    }
}
