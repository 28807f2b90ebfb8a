// Stand-in for Infragistics.Win.UltraWinGrid.FilterComparisionOperator (spelled as the library spells it): how a
// filter condition compares a cell's value.

namespace Infragistics.Win.UltraWinGrid
{
    public enum FilterComparisionOperator
    {
        Equals,
        NotEquals
    }
}
