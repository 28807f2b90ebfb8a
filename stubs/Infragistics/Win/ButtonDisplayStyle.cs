// Stand-in for Infragistics.Win.ButtonDisplayStyle: when an editor shows its buttons (spin buttons, drop-down).

namespace Infragistics.Win
{
    public enum ButtonDisplayStyle
    {
        Default,
        Always,
        Never,
        OnMouseEnter
    }
}
