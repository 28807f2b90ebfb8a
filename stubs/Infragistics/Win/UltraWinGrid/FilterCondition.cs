// Stand-in for Infragistics.Win.UltraWinGrid.FilterCondition: a cell's value compared with CompareValue; a row shows
// only where its cells meet every condition of their columns' filters.
namespace Infragistics.Win.UltraWinGrid
{
    public class FilterCondition
    {
        public object CompareValue { get; set; }

        public FilterComparisionOperator ComparisionOperator { get; set; }

        internal bool Matches(object value)
        {
            bool equal = Equals(value, CompareValue) || (value != null && CompareValue != null && Equals(value.ToString(), CompareValue.ToString()));
            return ComparisionOperator == FilterComparisionOperator.NotEquals ? !equal : equal;
        }
    }
}
