// Stand-in for Infragistics.Win.UltraWinExplorerBar.GroupStyle: how a group shows its items; kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum GroupStyle
    {
        Default,
        SmallImagesWithText,
        LargeImagesWithText,
        LargeImages,
        SmallImages,
        ControlContainer,
        LargeImagesWithTextBelow
    }
}
