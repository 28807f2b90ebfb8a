// Stand-in for Infragistics.Win.UltraWinListView.ToolTipDisplayingEventHandler.
namespace Infragistics.Win.UltraWinListView
{
    public delegate void ToolTipDisplayingEventHandler(object sender, ToolTipDisplayingEventArgs e);
}
