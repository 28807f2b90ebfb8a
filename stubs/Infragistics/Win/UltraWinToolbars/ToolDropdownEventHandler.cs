// Stand-in for Infragistics.Win.UltraWinToolbars.ToolDropdownEventHandler.
namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void ToolDropdownEventHandler(object sender, ToolDropdownEventArgs e);
}
