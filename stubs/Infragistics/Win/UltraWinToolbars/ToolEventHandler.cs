// Stand-in for Infragistics.Win.UltraWinToolbars.ToolEventHandler: the handler of a tool's events.
namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void ToolEventHandler(object sender, ToolEventArgs e);
}
