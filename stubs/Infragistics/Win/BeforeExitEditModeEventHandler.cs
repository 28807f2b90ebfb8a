// Stand-in for Infragistics.Win.BeforeExitEditModeEventHandler: handles an editor's BeforeExitEditMode event.

namespace Infragistics.Win
{
    public delegate void BeforeExitEditModeEventHandler(object sender, BeforeExitEditModeEventArgs e);
}
