// Stand-in for Infragistics.Win.Misc.SplitButtonDisplayStyle: how a drop-down button shows its two
// parts; Normal is a button part with a separate drop-down part beside it.

namespace Infragistics.Win.Misc
{
    public enum SplitButtonDisplayStyle
    {
        Normal
    }
}
