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

        /// <summary>The look of a check box glyph in the Office 2007 style (an object the editors keep).</summary>
        public static readonly object Office2007CheckBoxGlyphInfo = new object();

        /// <summary>The look of a radio button glyph in the Office 2007 style.</summary>
        public static readonly object Office2007RadioButtonGlyphInfo = new object();
    }
}
