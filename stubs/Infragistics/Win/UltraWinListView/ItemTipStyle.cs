// Stand-in for Infragistics.Win.UltraWinListView.ItemTipStyle: which tool tip an item shows.
namespace Infragistics.Win.UltraWinListView
{
    public enum ItemTipStyle
    {
        Default,
        None,
        Show,
        DisplayDescriptionComplete,
        PartialTextAndImage
    }
}
