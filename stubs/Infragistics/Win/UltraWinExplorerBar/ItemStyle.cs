// Stand-in for Infragistics.Win.UltraWinExplorerBar.ItemStyle: how an item shows (a separator is no link).
namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum ItemStyle
    {
        Default,
        Button,
        Label,
        Separator,
        StateButton
    }
}
