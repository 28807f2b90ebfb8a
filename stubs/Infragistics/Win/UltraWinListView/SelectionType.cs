// Stand-in for Infragistics.Win.UltraWinListView.SelectionType: how many items can be selected at once.

namespace Infragistics.Win.UltraWinListView
{
    public enum SelectionType
    {
        Single,
        Extended
    }
}
