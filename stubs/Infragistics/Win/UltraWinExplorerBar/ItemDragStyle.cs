// Stand-in for Infragistics.Win.UltraWinExplorerBar.ItemDragStyle: whether items may be dragged; kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum ItemDragStyle
    {
        Default,
        None,
        Disabled,
        WithinGroup,
        WithinAndAcrossGroups
    }
}
