// Stand-in for Infragistics.Win.UltraWinToolbars.ToolPropsBase: the base of a tool's properties, with its caption.

namespace Infragistics.Win.UltraWinToolbars
{
    public abstract class ToolPropsBase
    {
        public abstract string Caption { get; set; }
    }
}
