// Stand-in for the native document engine (see EngineObject.cs): the solid black-box finder of Galtarix.Cascade.Forms,
// which 103's structural anchor page runs on an anchor's image. Find looks at the black pixels (darker than half
// brightness) of the given rectangle of the image (a width or height of 0 reaches to the image's edge): each group of
// touching black pixels whose bounding box they fill to at least the threshold (a fraction), and whose size in
// millimetres (at the image's resolution) lies within the minimum and maximum (a maximum of 0 sets no limit), is a
// box, in pixels of the image. The boxes are kept until the next Find or Clear, and read with BoxCount and GetBox.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscSolidBlackBoxFinderClass
    {
        public override void Clear() => Values["BoxList"] = new object[0];

        public override void Find(Galtarix.Cascade.Image.ICscImage pImage, int Left, int Top, int Width, int Height)
        {
            var image = (Galtarix.Cascade.Image.ICscImage)Unwrap(pImage);
            int left = Math.Max(0, Left), top = Math.Max(0, Top);
            int right = Width > 0 ? Math.Min(image.Width, Left + Width) : image.Width;
            int bottom = Height > 0 ? Math.Min(image.Height, Top + Height) : image.Height;
            bool[,] black = BlackPixels(image, left, top, right, bottom);
            var boxes = new List<object>();
            var pending = new Stack<Point>();
            for (int y = top; y < bottom; y++)
            {
                for (int x = left; x < right; x++)
                {
                    if (!black[x - left, y - top]) continue;
                    // the group of touching black pixels that starts here, taken out of the image as it is counted
                    int count = 0, minX = x, maxX = x, minY = y, maxY = y;
                    black[x - left, y - top] = false;
                    pending.Push(new Point(x, y));
                    while (pending.Count > 0)
                    {
                        Point p = pending.Pop();
                        count++;
                        minX = Math.Min(minX, p.X); maxX = Math.Max(maxX, p.X);
                        minY = Math.Min(minY, p.Y); maxY = Math.Max(maxY, p.Y);
                        for (int ny = Math.Max(top, p.Y - 1); ny <= Math.Min(bottom - 1, p.Y + 1); ny++)
                            for (int nx = Math.Max(left, p.X - 1); nx <= Math.Min(right - 1, p.X + 1); nx++)
                                if (black[nx - left, ny - top])
                                {
                                    black[nx - left, ny - top] = false;
                                    pending.Push(new Point(nx, ny));
                                }
                    }
                    int width = maxX - minX + 1, height = maxY - minY + 1;
                    double widthMM = width * 25.4 / image.XResolution, heightMM = height * 25.4 / image.YResolution;
                    if (count < Threshold * width * height || widthMM < MinWidthMM || heightMM < MinHeightMM
                        || (MaxWidthMM > 0 && widthMM > MaxWidthMM) || (MaxHeightMM > 0 && heightMM > MaxHeightMM)) continue;
                    boxes.Add(new CscSolidBlackBoxInfoClass { StartX = minX, StartY = minY, Width = width, Height = height });
                }
            }
            Values["BoxList"] = boxes.ToArray();
        }

        /// <summary>The black pixels of the rectangle, read from a GDI bitmap of the image, which is handed back.</summary>
        private static bool[,] BlackPixels(Galtarix.Cascade.Image.ICscImage image, int left, int top, int right, int bottom)
        {
            var black = new bool[Math.Max(0, right - left), Math.Max(0, bottom - top)];
            if (right <= left || bottom <= top) return black;
            IntPtr handle = image.GetHbitmap();
            try
            {
                using (var page = System.Drawing.Image.FromHbitmap(handle))
                using (var pixels = new Bitmap(page))
                {
                    var data = pixels.LockBits(new Rectangle(left, top, right - left, bottom - top), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
                    var row = new byte[(right - left) * 4];
                    for (int y = 0; y < bottom - top; y++)
                    {
                        Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, row.Length);
                        for (int x = 0; x < right - left; x++)
                            black[x, y] = Math.Max(row[4 * x], Math.Max(row[4 * x + 1], row[4 * x + 2])) + Math.Min(row[4 * x], Math.Min(row[4 * x + 1], row[4 * x + 2])) < 255;
                    }
                    pixels.UnlockBits(data);
                }
            }
            finally
            {
                image.DeleteHbitmap(handle);
            }
            return black;
        }
    }
}
