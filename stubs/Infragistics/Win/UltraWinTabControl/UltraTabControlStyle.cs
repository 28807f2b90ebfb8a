// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabControlStyle: the look of a tab control.
namespace Infragistics.Win.UltraWinTabControl
{
    public enum UltraTabControlStyle
    {
        Default,
        StateButtons,
        Office2003,
        Office2007Ribbon
    }
}
