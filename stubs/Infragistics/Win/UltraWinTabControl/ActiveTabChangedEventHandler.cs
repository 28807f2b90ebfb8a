// Stand-in for Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventHandler.

namespace Infragistics.Win.UltraWinTabControl
{
    public delegate void ActiveTabChangedEventHandler(object sender, ActiveTabChangedEventArgs e);
}
