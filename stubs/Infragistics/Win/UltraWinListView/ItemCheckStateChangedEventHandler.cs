// Stand-in for Infragistics.Win.UltraWinListView.ItemCheckStateChangedEventHandler.
namespace Infragistics.Win.UltraWinListView
{
    public delegate void ItemCheckStateChangedEventHandler(object sender, ItemCheckStateChangedEventArgs e);
}
