/*
 * Holds a pixel buffer of four bytes per pixel copied from a WPF bitmap, plus a visible
 * sub-rectangle (VisibleOffset and VisibleSize) inside that buffer. The bitmap constructor fills
 * the buffer and makes the whole image visible. MeasureBitmapSize then shrinks the rectangle by
 * scanning pixel values. CopyBitmap pastes another instance's visible rectangle into this buffer
 * at a given offset, so PixelArray must be filled on both instances before it is called.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Media.Imaging;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class CursorBitmapClass
    {
        public byte[] PixelArray;
        public Size PixelArraySize;
        public Size VisibleSize;
        public Point VisibleOffset;
        public CursorBitmapClass()
        {
        }
    
        public CursorBitmapClass(BitmapSource WPFBitmap)
        {
            int Width = (int)WPFBitmap.Width;
            int Height = (int)WPFBitmap.Height;
            PixelArraySize.Width = Width;
            PixelArraySize.Height = Height;
            VisibleSize = PixelArraySize;
            VisibleOffset.X = 0;
            VisibleOffset.Y = 0;
    
            // Rows are packed at four bytes per pixel with no padding, so for a 32 by 32 bitmap
            // the stride is 128 and the buffer holds 4096 bytes.
            int Stride = (int)(PixelArraySize.Width * 4);
            PixelArray = new byte[(int)(PixelArraySize.Width * PixelArraySize.Height * 4)];
            WPFBitmap.CopyPixels(PixelArray, Stride, 0);
        }



        /// <summary>
        /// Walks the source's visible rectangle row by row. For each row, si starts at the source
        /// pixel (x1, y1 + y) and ti at the target pixel (TargetXOffset, TargetYOffset + y). A
        /// pixel is copied only if its source alpha is above zero and both indices are in range.
        /// Otherwise both indices still advance by 4, so the two buffers stay aligned. For example,
        /// a source with visible offset (2, 1) and buffer width 10 starts row 0 at si = (1 * 10 +
        /// 2) * 4 = 48.
        /// </summary>
        internal void CopyBitmap(CursorBitmapClass SrcBitmapClass, int TargetXOffset, int TargetYOffset, byte AlfaValue)
        {
            int x1 = (int)SrcBitmapClass.VisibleOffset.X;
            int y1 = (int)SrcBitmapClass.VisibleOffset.Y;

            for (int y = 0; y < SrcBitmapClass.VisibleSize.Height; y++)
            {
                int si = (int)((y1 + y) * SrcBitmapClass.PixelArraySize.Width + x1) * 4;
                int ti = (int)((TargetYOffset + y) * this.PixelArraySize.Width + TargetXOffset) * 4;
                for (int x = 0; x < SrcBitmapClass.VisibleSize.Width; x++)
                {
                    if (((SrcBitmapClass.PixelArray[si + 3] > 0) && ((ti >= 0) && (ti < this.PixelArray.Length)) && (si >= 0) && (si < SrcBitmapClass.PixelArray.Length)))
                    {
                        this.PixelArray[ti++] = SrcBitmapClass.PixelArray[si++];
                        this.PixelArray[ti++] = SrcBitmapClass.PixelArray[si++];
                        this.PixelArray[ti++] = SrcBitmapClass.PixelArray[si++];
                        // The written alpha is capped by AlfaValue, so a source alpha of 255 with
                        // AlfaValue 128 gives 128.
                        this.PixelArray[ti++] = Math.Min(AlfaValue, SrcBitmapClass.PixelArray[si++]);
                    }
                    else
                    {
                        ti += 4;
                        si += 4;
                    }
                }
            }
        }

        /// <summary>
        /// Here x counts rows and y counts columns. The first pass finds the first pixel, in
        /// row-major order, that is fully opaque or has any nonzero colour byte. Its column and row
        /// become VisibleOffset. If no pixel qualifies, the method returns and leaves VisibleSize
        /// unchanged.
        /// </summary>
        internal void MeasureBitmapSize()
        {
            int rx = 0;
            bool found = false;
            for (int x = 0; x < this.PixelArraySize.Height; x++)
            {
                for (int y = 0; y < this.PixelArraySize.Width; y++)
                {
                    if ((this.PixelArray[rx + 3] == 255) || ((this.PixelArray[rx + 0] + this.PixelArray[rx + 1] + this.PixelArray[rx + 2]) > 0))
                    {
                        found = true;
                        this.VisibleOffset.X = y;
                        this.VisibleOffset.Y = x;
                        break;
                    }
                    rx += 4;
                }
                if (found)
                    break;
            }
            if (!found)
                return;
            // rx still points at the found pixel, so this pass walks right along the same row
            // until alpha is 0. tx becomes the last column before that pixel. For example, a start
            // at column 3 with transparency at column 9 gives tx = 8 and a width of 6.
            int tx = 0;
            int ty = 0;
            for (int y = (int)this.VisibleOffset.X; y < this.PixelArraySize.Width; y++)
            {
                if (this.PixelArray[rx + 3] == 0)
                {
                    tx = y - 1;
                    break;
                }
                rx += 4;
            }
            // A result of 0 is read as "no transparent pixel found" and extends the edge to the
            // last column. The same rule applies to ty below.
            if (tx == 0)
                tx = (int)(this.PixelArraySize.Width - 1);

            // Walks down column tx from the offset row until alpha is 0, which sets the bottom
            // edge ty.
            for (int x = (int)this.VisibleOffset.Y; x < (int)this.PixelArraySize.Height; x++)
            {
                rx = (int)((x * this.PixelArraySize.Width + tx) * 4);
                if (this.PixelArray[rx + 3] == 0)
                {
                    ty = x - 1;
                    break;
                }
            }

            if (ty == 0)
                ty = (int)(this.PixelArraySize.Height - 1);

            this.VisibleSize.Width = (tx + 1) - this.VisibleOffset.X;
            this.VisibleSize.Height = (ty + 1) - this.VisibleOffset.Y;
        }
    }
}
