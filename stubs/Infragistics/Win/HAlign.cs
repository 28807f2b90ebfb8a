// Stand-in for Infragistics.Win.HAlign: horizontal alignment of an appearance's image or text.

namespace Infragistics.Win
{
    public enum HAlign
    {
        Default,
        Left,
        Center,
        Right
    }
}
