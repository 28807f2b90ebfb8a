// Stand-in for Infragistics.Win.UltraWinGrid.RowArea: the part of a row that an event took place on.
namespace Infragistics.Win.UltraWinGrid
{
    public enum RowArea
    {
        Other,
        Cell,
        RowSelector,
        RowSelectorArea,
        DataArea,
        Row,
        AddNewRow
    }
}
