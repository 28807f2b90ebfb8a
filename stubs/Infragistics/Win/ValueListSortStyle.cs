// Stand-in for Infragistics.Win.ValueListSortStyle: the order a value list keeps its items in: by shown text or by data value.

namespace Infragistics.Win
{
    public enum ValueListSortStyle
    {
        None,
        Ascending,
        AscendingByValue
    }
}
