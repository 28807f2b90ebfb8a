/*
 * Holds a string of OCR characters as CChar wrappers over a document character collection and
 * draws it into a Graphics: accepted characters as font text, rejected ones as scaled pieces cut
 * from the snippet image, with selection and OCR-hint overlays. Drawing walks the characters left
 * to right, advancing an offset by each measured width, and stores that offset, the width and a
 * viewport flag back on each CChar. Image placement uses line bounds averaged over vertically
 * overlapping characters, cached per character on first use together with one average height
 * shared by the whole string. RemoveChar keeps the wrapper array and the collection index-aligned.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.Linq;
using System.Drawing.Text;
using System.Drawing.Imaging;
using Galtarix.Transformation.Shared.Status;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Correction
{
    public class CString
    {
        private CscXDocChars xdocchars = null;
        private CChar[] chars;
        private Font font = new Font("Verdana", 10);
        /// <summary>
        /// Source image whose pixel coordinates match the characters' page boxes; rejected
        /// characters are cut from it by their Left, Top, Width and Height.
        /// </summary>
        private Image snippet;

        private int selectionborderwidth = 1;
        private Color selectioncolor = Color.Yellow;
        private Color snippetcolor = Color.Yellow;
        private Color selectionbordercolor = Color.Red;

        public int FontAscentDisplacement { set { fontAscentDisplacement = value; } get { return fontAscentDisplacement; }  }
        public int FontDescentDisplacement{ set { fontDescentDisplacement = value; } get { return fontDescentDisplacement; }  }
        public Color OcrBackColor { set { ocrColor = value; } get { return ocrColor; } }
        public int  ShowOCR { set { showOCR = value; } get { return showOCR; } }
        public Color SelectionBorderColor { set { selectionbordercolor = value; } get { return selectionbordercolor; } }
        public bool DarkOCRBackground { set { darkocrbackground = value; } get { return darkocrbackground; } }
        public Color SelectionColor { set { selectioncolor = value; } get { return selectioncolor; } }
        public Color SnippetColor { set { snippetcolor = value; } get { return snippetcolor; } }
        public int SelectionBorderWidth { set { selectionborderwidth = value; } get { return selectionborderwidth; } }
        public Font Font { set { font = value; } get { return font; } }
        public CChar[] Chars { set { chars = value; } get { return chars; } }

        /// <summary>
        /// Area-weighted average character height over the whole string, computed by getDestRect;
        /// RemoveChar does not reset it.
        /// </summary>
        private int? m_avgHeight = null;
        /// <summary>
        /// Always 0 here; it is added to the offset before each character.
        /// </summary>
        private int spacing = 0;
        private Color ocrColor = Color.SandyBrown;
        private bool darkocrbackground = false;
        /// <summary>
        /// Point size of the small OCR hint font drawn over rejected characters; 0 turns the hint
        /// off.
        /// </summary>
        private int showOCR = 0;
        /// <summary>
        /// Added in Draw to the computed top of the glyph area, shifting where rejected-character
        /// images are placed.
        /// </summary>
        private int fontAscentDisplacement = -7;
        private int fontDescentDisplacement = 0;


        /// <summary>
        /// Reused across Draw calls and replaced per character; a selected character that is not
        /// rejected keeps the brush left by the character before it.
        /// </summary>
        private Brush brush = new SolidBrush(Color.Black);

        /// <summary>
        /// Wrappers are created in the collection's order, so index i in Chars matches index i in
        /// the collection until RemoveChar changes both.
        /// </summary>
        public CString(CscXDocChars chrs, Image snippet, Font font)
        {
            chars = new CChar[chrs.Count];
            xdocchars = chrs;

            for (int i = 0; i < chrs.Count; i++)
            {
                CChar txt = new CChar(chrs[i]);
                chars[i] = txt;
            }
            this.snippet = snippet;
            this.font = font;
        }

        /// <summary>
        /// Removes from the collection first, then shifts later wrappers down by one and shrinks
        /// the array; removing index 1 from [a, b, c] moves c into slot 1 and resizes to [a, c].
        /// </summary>
        public void RemoveChar(int index)
        {
            xdocchars.Remove(index);

            for (int i = index; i < chars.GetUpperBound(0); i++)
                chars[i] = chars[i + 1];

            if(chars.Length > 0)
                Array.Resize(ref chars, chars.Length - 1);
        }

        public override string ToString()
        {
            // Builds the text from each wrapper's first character, one char per wrapper and in
            // array order.
            int j = 0;
            char[] str = new char[chars.Length];
            foreach (CChar c in chars)
            {
                str[j] = c.Value;
                j++;
            }
            return new string(str);
        }

        /// <summary>
        /// Computes where inside a font-sized cell the image of a rejected character is drawn, so
        /// its size and vertical position relative to its line follow the text. fontAscent and
        /// fontDescent are the top and bottom of the glyph area in the cell, and their difference
        /// is the target height the image is scaled to.
        /// </summary>
        private Rectangle getDestRect(int index, SizeF fontSize, int fontAscent, int fontDescent)
        {
            long avgTopNumerator = 0;
            long avgBottomNumerator = 0;
            long avgDenominator = 0;
            long avgHeightNumerator = 0;
            long avgHeightDenominator = 0;

            int top;
            int bottom;

            // Line bounds are computed once per character and then cached; whenever a character's
            // bounds are missing, the whole loop runs and m_avgHeight is recomputed too.
            if (chars[index].LineTop == null || chars[index].LineBottom == null || m_avgHeight == null)
            {
                for (int i = 0; i < chars.Length; i++)
                {
                    // Weights by box area, so larger boxes count more and zero-area boxes not at
                    // all; boxes 10 wide by 20 high at Top 100 and 5 by 10 at Top 110 give top
                    // (100*200 + 110*50) / 250 = 102.
                    long weight = chars[i].Height * chars[i].Width;
                    //calc avg font height in current line (specified by index)
                    if (this.IsInSameLine(i, index))
                    {
                        avgTopNumerator += chars[i].Top * weight;
                        avgBottomNumerator += (chars[i].Top + chars[i].Height) * weight;
                        avgDenominator += weight;
                    }
                    //calc avg font height in current doc
                    avgHeightNumerator += chars[i].Height * weight;
                    avgHeightDenominator += weight;
                }

                // If every box in the line has zero area, for example all characters clipped to
                // zero width, the character's own box is used instead.
                if (avgDenominator == 0)
                {
                    top = chars[index].Top;
                    bottom = chars[index].Top + chars[index].Height;
                }
                else
                {
                    top = (int)(avgTopNumerator / avgDenominator);
                    bottom = (int)(avgBottomNumerator / avgDenominator);
                }
                // If the whole string has zero total area, the character's own height stands in
                // for the average.
                m_avgHeight = avgHeightDenominator == 0 ? chars[index].Height : (int)(avgHeightNumerator / avgHeightDenominator);

                chars[index].LineTop = top;
                chars[index].LineBottom = bottom;
            }
            else
            {
                top = chars[index].LineTop.Value;
                bottom = chars[index].LineBottom.Value;
            }

            //get height of text in px on screen for current line
            int height = bottom - top;

            int center = top + height / 2;
            //ratio between height of dest rect and src rect (char image) on screen
            float heightRatio = (float)(fontDescent - fontAscent) / (float)(m_avgHeight.Value);
            float charRatioHeightWidth = 0;


            Rectangle src = new Rectangle(chars[index].Left, chars[index].Top, chars[index].Width, chars[index].Height);
            Rectangle dest = new Rectangle(0, 0,
                (int)(((float)src.Width) * heightRatio),
                (int)(((float)src.Height) * heightRatio)
                );

            // Width before clamping, kept so the vertical offset below shrinks by the same factor
            // the clamping applied.
            float destratio = (float)dest.Width;
            //dest auf maxheightwidth

            if (dest.Width > fontSize.Width)
            {
                // First the image is narrowed to the cell width, then its height is capped at the
                // target height, each time keeping the aspect ratio.
                float relHW = (float)dest.Height / (float)dest.Width;
                dest.Width = (int)fontSize.Width;
                dest.Height = (int)((dest.Width) * relHW);
            }

            if (dest.Height > (fontDescent - fontAscent))
            {
                float relHW = (float)dest.Height / (float)dest.Width;
                dest.Height = fontDescent - fontAscent;
                dest.Width = (int)(dest.Height / relHW);
            }
            charRatioHeightWidth = dest.Width;

            //center on width
            dest.X = (int)(Math.Round((fontSize.Width - dest.Width) / 2));

            //align to baseline of font

            float centerheight = fontAscent + (fontDescent - fontAscent) / 2;

            // The character's distance from the line center is converted from page to cell pixels
            // by target height over line height; a center 6 pixels below the middle of a 24-pixel
            // line with target 12 moves the image 3 pixels down when no clamping occurred.
            int charCenter = chars[index].Top + chars[index].Height / 2;
            float correction = (float)(fontDescent - fontAscent) / (float)(bottom - top);
            float heightOffset = (charCenter - center) * correction;

            float newY = (float)(centerheight - (dest.Height / 2) + heightOffset * (charRatioHeightWidth / destratio));

            dest.Y = (int)newY;

            // The rectangle is pushed back inside the cell, bottom first and then top, so one
            // taller than the cell ends up at Y 0.
            if (dest.Top + dest.Height > fontSize.Height)
            {
                dest.Y = (int)(fontSize.Height - dest.Height);
            }
            if (dest.Top < 0)
            {
                dest.Y = 0;
            }

            return dest;
        }

        /// <summary>
        /// Two boxes count as one line when one vertical range contains the other, or when they
        /// overlap by more than the smaller height divided by 1.9; heights 20 and 18 overlapping by
        /// 10 qualify, since 10 &gt; 18 / 1.9 ≈ 9.47.
        /// </summary>
        private bool IsInSameLine(int indexA, int indexB)
        {
            int topA = this.chars[indexA].Top;
            int topB = this.chars[indexB].Top;
            int bottomA = this.chars[indexA].Top + this.chars[indexA].Height;
            int bottomB = this.chars[indexB].Top + this.chars[indexB].Height;

            bool intersect = false;
            int overlap = 0;

            if (topB >= topA)
            {
                if (topB <= bottomA)
                {
                    if (bottomB <= bottomA)
                    {
                        intersect = true;
                    }
                    else
                    {
                        overlap = bottomA - topB;
                    }
                }
            }
            else if (bottomB >= topA)
            {
                if (bottomB >= bottomA)
                {
                    intersect = true;
                }
                else
                {
                    overlap = bottomB - topA;
                }
            }

            // Overlap is tested against the smaller box's height; with equal heights both checks
            // run with the same result.
            if ((overlap > 0))
            {
                if (this.chars[indexA].Height <= this.chars[indexB].Height)
                {
                    if (overlap > (this.chars[indexA].Height / 1.9))
                    {
                        intersect = true;
                    }
                }

                if (this.chars[indexB].Height <= this.chars[indexA].Height)
                {
                    if (overlap > (this.chars[indexB].Height / 1.9))
                    {
                        intersect = true;
                    }
                }
            }

            return intersect;
        }

		/// <summary>
		/// Lays out characters from x = -scroll, returns the total unscrolled width through width,
		/// and records each character's offset, measured width and InRegion flag; a null selpos
		/// means no selection. g is passed by ref but never reassigned.
		/// </summary>
		public void Draw(ref Graphics g, int? selpos, out int width, int scroll, Rectangle viewport)
        {

            Font ocrfont = null;
            // Created per call and disposed at the end of Draw.
            if(showOCR > 0)
                ocrfont = new Font("Verdana", showOCR);

            if ((selpos == null))
            {
                selpos = -1;
            }

            Color chromakey1, chromakey2;
            int index = 0;
            float offset = 0f;
            PointF pos = new PointF(0, 0);
            SizeF minsize = g.MeasureString("X", this.font, new Point(0, 0), StringFormat.GenericTypographic);
            // correctionMaxWidth1 is the measured line height minus the font's cell descent,
            // scaled by size over em height, plus the descent displacement; correctionMaxWidth2 is
            // that height minus ascent and descent plus the ascent displacement. They become
            // getDestRect's fontDescent and fontAscent.
            int correctionMaxWidth1 = (int)Math.Round(minsize.Height - this.font.FontFamily.GetCellDescent(this.font.Style) * this.font.Size / this.font.FontFamily.GetEmHeight(this.font.Style));
            correctionMaxWidth1 += fontDescentDisplacement;

            int correctionMaxWidth2 = (int)Math.Round(g.MeasureString("X", this.font, new Point(0, 0), StringFormat.GenericTypographic).Height - (this.font.FontFamily.GetCellAscent(this.font.Style) * this.font.Size / this.font.FontFamily.GetEmHeight(this.font.Style) +
                this.font.FontFamily.GetCellDescent(this.font.Style) * this.font.Size / this.font.FontFamily.GetEmHeight(this.font.Style))
                );
            correctionMaxWidth2 += fontAscentDisplacement;

            // Snippet pixels whose colors fall within this range are drawn transparent, near-black
            // on a dark background and near-white otherwise, so the fill color shows through
            // around the character.
            if (darkocrbackground)
            {
                chromakey1 = Color.FromArgb(0, 0, 0);
                chromakey2 = Color.FromArgb(20, 20, 20);
            }
            else
            {
                chromakey1 = Color.FromArgb(230, 230, 230);
                chromakey2 = Color.FromArgb(255, 255, 255);
            }


            ImageAttributes myImageAttributes = new ImageAttributes();
            myImageAttributes.SetColorKey(chromakey1, chromakey2, ColorAdjustType.Default);


            foreach (CChar c in chars)
            {
                SizeF charsize = CharSize(c, ref g);
                offset += this.spacing;
                pos.X = offset - scroll;

                // A selected rejected character uses the border color for its text and outline;
                // unselected characters are drawn in black.
                if (index == selpos && chars[index].Rejected)
                {
                    this.brush.Dispose();
                    this.brush = new SolidBrush(this.selectionbordercolor);
                }
                else if (index != selpos)
                {
                    this.brush.Dispose();
                    this.brush = new SolidBrush(Color.Black);
                }
                if (c.Rejected)
                {
                    // The cell fill is inset by one pixel on each side, and the snippet piece is
                    // drawn into the cell at the rectangle getDestRect computes.
                    Rectangle destrect = this.getDestRect(index, charsize, correctionMaxWidth2, correctionMaxWidth1);

                    if (index == selpos)
                    {
                        using (SolidBrush fill = new SolidBrush(this.selectioncolor))
                            g.FillRectangle(fill, new Rectangle((int)offset - scroll + 1, (int)pos.Y + 1, (int)charsize.Width - 2, (int)charsize.Height - 2));
                    }
                    else
                    {
                        using (SolidBrush fill = new SolidBrush(this.snippetcolor))
                            g.FillRectangle(fill, new Rectangle((int)offset - scroll + 1, (int)pos.Y + 1, (int)charsize.Width - 2, (int)charsize.Height - 2));
                    }

                    g.DrawImage(snippet,
                        new Rectangle((int)offset - scroll + destrect.Left, destrect.Top, destrect.Width, destrect.Height),
                        c.Left, c.Top, c.Width, c.Height,
                        GraphicsUnit.Pixel, myImageAttributes
                    );

                    // The recognized character is also drawn small at the cell's top-left, on an
                    // ocrColor box sized from showOCR, at y 1 regardless of pos.Y.
                    if (showOCR > 0)
                    {
                        using (SolidBrush fill = new SolidBrush(ocrColor))
                            g.FillRectangle(fill, new Rectangle((int)(pos.X) + 1, 1, showOCR + 3, showOCR + 5));
                        g.DrawString(c.Value.ToString(), ocrfont, this.brush, pos.X + 1, 1, StringFormat.GenericDefault);
                    }
                }
                else
                {
                    g.DrawString(c.Value.ToString(), this.font, this.brush, pos, StringFormat.GenericTypographic);
                }

                // The outline is drawn last so it sits above the fill and image.
                if (index == selpos && chars[index].Rejected)
                {
                    using (System.Drawing.Pen p = new Pen(this.brush, this.selectionborderwidth))
                        g.DrawRectangle(p, new Rectangle((int)offset - scroll, (int)pos.Y, (int)(charsize.Width), (int)(charsize.Height)));
                }
                c.Offset = offset;
                c.DrawWidth = charsize.Width;

                // InRegion is set only for rejected characters whose page box lies entirely inside
                // viewport, tested by the union of the two equalling viewport.
                if (Rectangle.Union(c.PageRect, viewport).Equals(viewport) && c.Rejected)
                    c.InRegion = true;
                else
                    c.InRegion = false;

                offset += charsize.Width;
                index++;
            }
            // Total advance without scroll, suitable for sizing a scrollable area.
            width = (int)offset;
            myImageAttributes.Dispose();
            if (ocrfont != null)
                ocrfont.Dispose();
        }

        /// <summary>
        /// GenericTypographic leaves out trailing spaces, so a space's width comes from the default
        /// format while its height stays typographic to match the other characters.
        /// </summary>
        private SizeF CharSize(CChar c, ref Graphics g)
        {
            SizeF siz;
            if (c.Value.ToString() == " ")
            {
                siz = g.MeasureString(" ", this.font, new Point(0, 0), StringFormat.GenericDefault);
                siz.Height = g.MeasureString(" ", this.font, new Point(0, 0), StringFormat.GenericTypographic).Height;
            }
            else
            {
                siz = g.MeasureString(c.Value.ToString(), this.font, new Point(0, 0), StringFormat.GenericTypographic);
            }
            return siz;
        }

        /// <summary>
        /// Counts rejected characters; 0 for an empty string.
        /// </summary>
        public int getUnconfidentCount()
        {
            int unconfidentCount = 0;
            for (int k = 0; k < this.chars.Length; k++)
            {
                CChar c = this.chars[k];
                if (c.Rejected)
                {
                    unconfidentCount++;
                }
            }
            return unconfidentCount;
        }
    }
}
