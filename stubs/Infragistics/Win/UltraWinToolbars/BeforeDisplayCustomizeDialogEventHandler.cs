// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventHandler.

namespace Infragistics.Win.UltraWinToolbars
{
    public delegate void BeforeDisplayCustomizeDialogEventHandler(object sender, BeforeDisplayCustomizeDialogEventArgs e);
}
