// Stand-in for Infragistics.Win.UIElementButtonState: the state a button element is drawn in.

namespace Infragistics.Win
{
    [System.Flags]
    public enum UIElementButtonState
    {
        None = 0,
        HotTracked = 1,
        MouseOver = 2
    }
}
