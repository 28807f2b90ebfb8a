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

        /// <summary>The look of check boxes and radio buttons in all controls; kept as set.</summary>
        public static object CheckBoxGlyphInfo { get; set; }

        public static object RadioButtonGlyphInfo { get; set; }

        /// <summary>Draws the border of a rectangle in the given style on the given sides.</summary>
        public void DrawBorders(UIElementBorderStyle borderStyle, System.Windows.Forms.Border3DSide sides, Rectangle rect)
        {
            if (Graphics == null) return;
            var style = borderStyle == UIElementBorderStyle.Raised ? System.Windows.Forms.Border3DStyle.Raised : System.Windows.Forms.Border3DStyle.Flat;
            System.Windows.Forms.ControlPaint.DrawBorder3D(Graphics, rect, style, sides);
        }
    }
}
