// Stand-in for Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle: how the header over the row selectors is drawn; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RowSelectorHeaderStyle
    {
        Default,
        None,
        ExtendFirstColumn,
        SeparateElement,
        ColumnChooserButton
    }
}
