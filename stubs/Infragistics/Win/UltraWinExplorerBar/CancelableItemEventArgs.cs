// Stand-in for Infragistics.Win.UltraWinExplorerBar.CancelableItemEventArgs and its handler: an item event that the
// handler may cancel.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class CancelableItemEventArgs : CancelEventArgs
    {
        public CancelableItemEventArgs(UltraExplorerBarItem item)
        {
            Item = item;
        }

        public UltraExplorerBarItem Item { get; }
    }

    public delegate void CancelableItemEventHandler(object sender, CancelableItemEventArgs e);
}
