// Stand-in for Infragistics.Win.VAlign: vertical alignment of an appearance's image or text.

namespace Infragistics.Win
{
    public enum VAlign
    {
        Default,
        Top,
        Middle,
        Bottom
    }
}
