// Stand-in for Infragistics.Win.UltraWinGrid.HeaderClickAction: what clicking a column header does (the
// stand-in's columns never sort).

namespace Infragistics.Win.UltraWinGrid
{
    public enum HeaderClickAction
    {
        Default,
        Select,
        SortSingle,
        SortMulti
    }
}
