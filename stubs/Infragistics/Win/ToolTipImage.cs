// Stand-in for Infragistics.Win.ToolTipImage: the icon shown beside a tooltip's title.

namespace Infragistics.Win
{
    public enum ToolTipImage
    {
        Default,
        None,
        Error,
        Info,
        Warning
    }
}
