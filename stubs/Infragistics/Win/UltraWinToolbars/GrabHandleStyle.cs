// Stand-in for Infragistics.Win.UltraWinToolbars.GrabHandleStyle: the grab handle of a toolbar; none is drawn here.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum GrabHandleStyle
    {
        Default,
        None,
        Single,
        Double,
        Standard,
        Office2007,
        Hidden,
        Edge,
        NoGlyph
    }
}
