// Stand-in for Infragistics.Win.UltraWinToolbars.MenuAnimationStyle: how menus open (the stand-in's menus just open).

namespace Infragistics.Win.UltraWinToolbars
{
    public enum MenuAnimationStyle
    {
        Default,
        None,
        Random,
        Unfold,
        Slide,
        Fade
    }
}
