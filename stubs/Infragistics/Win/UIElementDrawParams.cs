// Stand-in for Infragistics.Win.UIElementDrawParams: what a draw filter gets to draw one part: the
// part, the control's outermost part, the Graphics and the area being repainted.
using System.Drawing;

namespace Infragistics.Win
{
    public struct UIElementDrawParams
    {
        public UIElementDrawParams(UIElement element, ControlUIElementBase controlElement, Graphics graphics, Rectangle invalidRect)
        {
            Element = element;
            ControlElement = controlElement;
            Graphics = graphics;
            InvalidRect = invalidRect;
        }

        public UIElement Element { get; }

        public ControlUIElementBase ControlElement { get; }

        public Graphics Graphics { get; }

        public Rectangle InvalidRect { get; }
        /// <summary>The look of option buttons; kept as set.</summary>
        public static readonly object Office2007RadioButtonGlyphInfo = new object();
    }
}
