// Stand-in for Infragistics.Win.ValueListDisplayStyle: what a value list shows of its items.

namespace Infragistics.Win
{
    public enum ValueListDisplayStyle
    {
        Default,
        DisplayText,
        Picture,
        DisplayTextAndPicture
    }
}
