// Stand-in for Infragistics.Win.UltraWinExplorerBar.GroupEventHandler.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public delegate void GroupEventHandler(object sender, GroupEventArgs e);
}
