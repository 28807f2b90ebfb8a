// Stand-in for Infragistics.Win.UIElementButtonStyle: how a button part of a control is drawn; kept as set.

namespace Infragistics.Win
{
    public enum UIElementButtonStyle
    {
        Default,
        Flat,
        Button,
        Button3D
    }
}
