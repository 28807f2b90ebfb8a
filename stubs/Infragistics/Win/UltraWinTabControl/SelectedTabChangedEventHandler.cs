// Stand-in for Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventHandler.

namespace Infragistics.Win.UltraWinTabControl
{
    public delegate void SelectedTabChangedEventHandler(object sender, SelectedTabChangedEventArgs e);
}
