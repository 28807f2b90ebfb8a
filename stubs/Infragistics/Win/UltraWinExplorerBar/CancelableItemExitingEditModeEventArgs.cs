// Stand-in for Infragistics.Win.UltraWinExplorerBar.CancelableItemExitingEditModeEventArgs and its handler: an item
// whose caption edit ends, with the edited text; a cancel keeps the edit going.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class CancelableItemExitingEditModeEventArgs : CancelableItemEventArgs
    {
        public CancelableItemExitingEditModeEventArgs(UltraExplorerBarItem item, string editText) : base(item)
        {
            EditedText = editText;
        }

        public string EditedText { get; set; }
    }

    public delegate void CancelableItemExitingEditModeEventHandler(object sender, CancelableItemExitingEditModeEventArgs e);
}
