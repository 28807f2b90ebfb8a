/*
 * Wraps one OCR character from the document model and exposes its text, confidence, rejection flag
 * and page box as properties that read and write straight through to the wrapped character. The
 * constructor clamps the box into non-negative page coordinates. Offset, DrawWidth, InRegion and
 * the line bounds are layout state kept only in this wrapper and filled in by CString while it
 * places and draws characters.
 */
using System;
using System.Linq;
using Galtarix.Cascade.XDoc;
using System.Drawing;

namespace Galtarix.Correction
{
    public class CChar
    {
		//lined up: width in pixels
		//used only by CString.Draw()
		private float offset;

		//used only by CString.Draw()
		private float drawWidth;

        private CscXDocChar xdocchar;

        private bool inregion;
		public bool InRegion { set { inregion = value; } get { return inregion; } }

		private int? lineTop = null, lineBottom = null;
		public int? LineTop { set { lineTop = value; } get { return lineTop; } }
		public int? LineBottom { set { lineBottom = value; } get { return lineBottom; } }

        public double Confidence { set { xdocchar.Conf = value; } get { return xdocchar.Conf; } }
        public float DrawWidth { set { drawWidth = value; } get { return drawWidth; } }
        public float Offset { set { offset = value; } get { return offset; } }
        /// <summary>
        /// Only the first character of the wrapped text is returned; setting stores the single char
        /// as a one-character string.
        /// </summary>
        public char Value { set { xdocchar.Text = value.ToString(); } get { return xdocchar.Text.ToCharArray()[0]; } }
        public bool Rejected { set { xdocchar.IsRejected = value; } get { return xdocchar.IsRejected; } }
        /// <summary>
        /// Negative coordinates set later are clamped to 0, keeping the rule the constructor
        /// applies.
        /// </summary>
        public int Left { set { xdocchar.Left = value >= 0 ? value : 0; } get { return xdocchar.Left; } }
        public int Top { set { xdocchar.Top = value >= 0 ? value : 0; } get { return xdocchar.Top; } }
        public int Width { set { xdocchar.Width = value; } get { return xdocchar.Width; } }
        public int Height { set { xdocchar.Height = value; } get { return xdocchar.Height; } }
        public Rectangle PageRect { get { return new Rectangle(Left, Top, Width, Height); } }

        public CChar(CscXDocChar c)
		{
            if(c.Width < 0)
                c.Width = 0;

            if(c.Height < 0)
                c.Height = 0;

            Rectangle r = new Rectangle(c.Left, c.Top, c.Width, c.Height);
            // Intersecting with a rectangle anchored at the origin cuts off any part with negative
            // coordinates: a box at Left -3 with Width 10 has Right 7 and becomes Left 0, Width 7.
            r.Intersect(new Rectangle(0, 0, Math.Abs(r.Right), Math.Abs(r.Bottom)));

            c.Left      = r.Left;
            c.Top       = r.Top;
            c.Width     = r.Width;
            c.Height    = r.Height;
            xdocchar = c;
        }
    }
}
