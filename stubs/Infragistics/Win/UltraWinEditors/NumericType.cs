// Stand-in for Infragistics.Win.UltraWinEditors.NumericType: the kind of number a numeric editor takes.
namespace Infragistics.Win.UltraWinEditors
{
    public enum NumericType
    {
        Integer,
        Double,
        Decimal
    }
}
