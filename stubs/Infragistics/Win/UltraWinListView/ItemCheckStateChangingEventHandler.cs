// Stand-in for Infragistics.Win.UltraWinListView.ItemCheckStateChangingEventHandler.
namespace Infragistics.Win.UltraWinListView
{
    public delegate void ItemCheckStateChangingEventHandler(object sender, ItemCheckStateChangingEventArgs e);
}
