// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewStyle: the views of an UltraListView.

namespace Infragistics.Win.UltraWinListView
{
    public enum UltraListViewStyle
    {
        Details,
        List,
        Icons,
        Tiles,
        Thumbnails
    }
}
