// Stand-in for Infragistics.Win.UIElementBorderStyle: the border a control draws around itself.

namespace Infragistics.Win
{
    public enum UIElementBorderStyle
    {
        Default,
        None,
        Raised,
        Solid,
        Dotted,
        Dashed,
        Rounded1,
        Dotted4,
        Etched,
        Rounded3,
        Rounded4,
        Inset,
        InsetSoft
    }
}
