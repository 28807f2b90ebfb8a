// Stand-in for Infragistics.Win.HeaderStyle: how column headers are drawn.

namespace Infragistics.Win
{
    public enum HeaderStyle
    {
        Default,
        Standard,
        XPThemed,
        WindowsXPCommand
    }
}
