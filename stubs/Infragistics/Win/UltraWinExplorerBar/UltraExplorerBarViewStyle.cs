// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle: the bar's look; kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum UltraExplorerBarViewStyle
    {
        Default,
        Standard,
        XP,
        Office2003,
        Office2007,
        VisualStudio2005
    }
}
