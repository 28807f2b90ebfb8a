// Stand-in for Infragistics.Win.UltraWinGrid.FixedRowIndicator: whether rows show a pin to fix them; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum FixedRowIndicator
    {
        Default,
        None,
        Button,
        Image
    }
}
