// Stand-in for Infragistics.Win.UltraWinGrid.Activation: what the user may do with a cell, from the least to the most restricted; a cell takes the most restricted of its own, its row's and its column's.

namespace Infragistics.Win.UltraWinGrid
{
    public enum Activation
    {
        AllowEdit,
        ActivateOnly,
        NoEdit,
        Disabled
    }
}
