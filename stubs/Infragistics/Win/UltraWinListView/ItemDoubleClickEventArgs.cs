// Stand-in for Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs: the item double-clicked.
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
