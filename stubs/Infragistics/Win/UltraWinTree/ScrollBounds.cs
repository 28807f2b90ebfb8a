// Stand-in for Infragistics.Win.UltraWinTree.ScrollBounds: how far a tree scrolls down.
namespace Infragistics.Win.UltraWinTree
{
    public enum ScrollBounds
    {
        ScrollToFill = 0,
        ScrollToLastItem = 1
    }
}
