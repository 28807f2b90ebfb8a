// Stand-in for Infragistics.Win.UltraWinListView.Sorting: the order a list view column sorts in.

namespace Infragistics.Win.UltraWinListView
{
    public enum Sorting
    {
        None,
        Ascending
    }
}
