// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonEventHandler.
namespace Infragistics.Win.UltraWinEditors
{
    public delegate void EditorButtonEventHandler(object sender, EditorButtonEventArgs e);
}
