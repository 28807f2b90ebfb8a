// Stand-in for Infragistics.Win.UIElementButtonStyle: the drawn style of an editor button.

namespace Infragistics.Win
{
    public enum UIElementButtonStyle
    {
        Default,
        Button,
        Button3D,
        Flat,
        Borderless,
        Office2003ToolbarButton
    }
}
