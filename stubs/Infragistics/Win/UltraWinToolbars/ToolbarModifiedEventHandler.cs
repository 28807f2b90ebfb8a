// Stand-in for Infragistics.Win.UltraWinToolbars.ToolbarModifiedEventHandler.

namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void ToolbarModifiedEventHandler(object sender, ToolbarModifiedEventArgs e);
}
