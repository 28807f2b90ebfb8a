// Stand-in for Infragistics.Win.Misc.SplitButtonDropDownUIElement: the drop-down (arrow) part of a
// drop-down button, as handed to a draw filter.
using System.Drawing;

namespace Infragistics.Win.Misc
{
    public class SplitButtonDropDownUIElement : ButtonUIElementBase
    {
        public SplitButtonDropDownUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }
    }
}
