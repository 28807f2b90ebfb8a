// Stand-in for Infragistics.Win.Misc.GroupBoxViewStyle: the look of a group box's frame and caption.

namespace Infragistics.Win.Misc
{
    public enum GroupBoxViewStyle
    {
        Default,
        Office2003,
        Office2007,
        Office,
        XP,
        WindowsVista,
        ExplorerBar,
        StandardAlternate,
        Standard,
        DoubleBorder,
        Office2000,
        OfficeXP
    }
}
