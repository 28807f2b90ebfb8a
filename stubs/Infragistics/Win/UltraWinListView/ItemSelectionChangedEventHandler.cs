// Stand-in for Infragistics.Win.UltraWinListView.ItemSelectionChangedEventHandler.

namespace Infragistics.Win.UltraWinListView
{
    public delegate void ItemSelectionChangedEventHandler(object sender, ItemSelectionChangedEventArgs e);
}
