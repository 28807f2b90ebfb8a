// Stand-in for Infragistics.Win.UltraWinEditors.NumericType: the kind of number a numeric editor edits.

namespace Infragistics.Win.UltraWinEditors
{
    public enum NumericType
    {
        Integer,
        Double,
        Decimal
    }
}
