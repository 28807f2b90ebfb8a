// Stand-in for Infragistics.Win.Misc.SplitButtonUIElement: the button part of a drop-down button, as
// handed to a draw filter.
using System.Drawing;

namespace Infragistics.Win.Misc
{
    public class SplitButtonUIElement : ButtonUIElementBase
    {
        public SplitButtonUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }
    }
}
