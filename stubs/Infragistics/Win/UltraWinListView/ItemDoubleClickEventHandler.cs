// Stand-in for Infragistics.Win.UltraWinListView.ItemDoubleClickEventHandler.

namespace Infragistics.Win.UltraWinListView
{
    public delegate void ItemDoubleClickEventHandler(object sender, ItemDoubleClickEventArgs e);
}
