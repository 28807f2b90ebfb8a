// Stand-in for the toolbar part of Infragistics.Win.XPThemes: draws the frame of a toolbar button
// (or of the drop-down part of a split button) in the professional toolbar colours.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class ToolBarTheme
    {
        /// <summary>
        /// Draws the button frame over rect: highlighted when the state is HotTracked. splitButton
        /// tells that the button has a drop-down part beside it, dropDownPart that rect is that part.
        /// </summary>
        public bool DrawToolbarButton(bool splitButton, bool dropDownPart, UIElementButtonState state,
            ref UIElementDrawParams drawParams, Rectangle rect, Rectangle invalidRect)
        {
            if (drawParams.Graphics == null || !rect.IntersectsWith(invalidRect))
            {
                return false;
            }

            Color border = (state & UIElementButtonState.HotTracked) != 0
                ? ProfessionalColors.ButtonSelectedBorder
                : SystemColors.ControlDark;
            using (var pen = new Pen(border))
            {
                drawParams.Graphics.DrawRectangle(pen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1);
            }

            return true;
        }
    }
}
