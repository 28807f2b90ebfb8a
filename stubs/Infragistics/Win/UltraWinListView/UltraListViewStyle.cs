// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewStyle: how a list view shows its items.

namespace Infragistics.Win.UltraWinListView
{
    public enum UltraListViewStyle
    {
        List,
        Details,
        Icons,
        Tiles,
        Thumbnails
    }
}
