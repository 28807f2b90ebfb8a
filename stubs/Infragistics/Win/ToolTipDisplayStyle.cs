// Stand-in for Infragistics.Win.ToolTipDisplayStyle: how a tooltip manager draws its tips (BalloonTip: as balloons).

namespace Infragistics.Win
{
    public enum ToolTipDisplayStyle
    {
        Default,
        Standard,
        BalloonTip,
        Office2003,
        Office2007,
        Borderless,
        WindowsVista,
        BoldFont
    }
}
