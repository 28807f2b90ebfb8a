// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle: the kind of bar; kept as set.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum UltraExplorerBarStyle
    {
        Default,
        ExplorerBar,
        Listbar,
        OutlookNavigationPane,
        Toolbox,
        VisualStudio2005Toolbox
    }
}
