// Stand-in for Infragistics.Win.ToolTipTextStyle: whether a tooltip shows its raw text or its formatted text (with <br/> line breaks).

namespace Infragistics.Win
{
    public enum ToolTipTextStyle
    {
        Default,
        Raw,
        Formatted,
        Small,
        Indented
    }
}
