// Stand-in for Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventHandler.

namespace Infragistics.Win.UltraWinTabControl
{
    public delegate void SelectedTabChangingEventHandler(object sender, SelectedTabChangingEventArgs e);
}
