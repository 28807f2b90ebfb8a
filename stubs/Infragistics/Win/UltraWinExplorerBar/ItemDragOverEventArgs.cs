// Stand-in for Infragistics.Win.UltraWinExplorerBar.ItemDragOverEventArgs and its handler: an item dragged over the
// bar; the handler sets whether it may be dropped there.
using System;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class ItemDragOverEventArgs : EventArgs
    {
        public ItemDragOverEventArgs(UltraExplorerBarItem item)
        {
            Item = item;
        }

        public UltraExplorerBarItem Item { get; }

        public bool AllowDrop { get; set; } = true;

        public System.Windows.Forms.Cursor DragCursor { get; set; }
    }

    public delegate void ItemDragOverEventHandler(object sender, ItemDragOverEventArgs e);
}
