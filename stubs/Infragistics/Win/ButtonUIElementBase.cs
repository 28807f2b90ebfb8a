// Stand-in for Infragistics.Win.ButtonUIElementBase: a drawn button part with its mouse state.
using System.Drawing;

namespace Infragistics.Win
{
    public class ButtonUIElementBase : UIElement
    {
        public ButtonUIElementBase(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }

        public UIElementButtonState ButtonState { get; set; }

        public bool IsMouseOver { get; set; }

        public bool IsMouseDown { get; set; }
    }
}
