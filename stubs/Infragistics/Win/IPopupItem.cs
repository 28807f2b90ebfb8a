// Stand-in for Infragistics.Win.IPopupItem: what a drop-down button shows when its arrow is clicked.

namespace Infragistics.Win
{
    public interface IPopupItem
    {
        /// <summary>Shows the item at the mouse.</summary>
        void ShowPopup();
    }
}
