// Stand-in for Infragistics.Win.UltraWinToolbars.ToolClickEventHandler.

namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);
}
