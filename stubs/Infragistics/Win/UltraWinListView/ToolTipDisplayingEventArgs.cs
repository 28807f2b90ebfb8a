// Stand-in for Infragistics.Win.UltraWinListView.ToolTipDisplayingEventArgs: the item whose tool tip is about to be shown; a cancel shows none.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class ToolTipDisplayingEventArgs : CancelEventArgs
    {
        public ToolTipDisplayingEventArgs(UltraListViewItem item)
        {
            Item = item;
        }

        public UltraListViewItem Item { get; }

        public string ToolTipText { get; set; } = string.Empty;
    }
}
