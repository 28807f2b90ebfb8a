// Stand-in for Infragistics.Win.UltraWinGrid.CellDisplayStyle: how a column shows its values; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum CellDisplayStyle
    {
        Default,
        FullEditorDisplay,
        FormattedText,
        PlainText
    }
}
