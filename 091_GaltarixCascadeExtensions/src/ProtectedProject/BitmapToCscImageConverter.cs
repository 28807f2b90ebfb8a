using System;
using System.Collections.Concurrent;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using ICscImage = Galtarix.Cascade.Image.ICscImage;

namespace Galtarix.Cascade.Extensions.ProtectedProject
{
    public class BitmapToCscImageConverter
    {
        /// <summary>
        /// Rotates the passed bitmap in place, so the caller's bitmap stays flipped after the call.
        /// </summary>
        public ICscImage GetCscImageFromBitmap(Bitmap bmpImage)
        {
            CscImage image = new CscImageClass();
            ICscImageBitmap bitmap = (ICscImageBitmap)image;

            // cascade needs the image in a diffrent format than the orginal image. The following code fixes the image rotation and pixelfromat, then it creates a new BitmapInfoHeader that contains all important data about the image. 
            bmpImage.RotateFlip(RotateFlipType.Rotate180FlipX);
            var bitmapInfoHeader = GetBitmapInfoHeader(bmpImage);

            // Allocate the memoryfor the bitmap info header.
            int headerSize= Marshal.SizeOf(typeof(BitmapInfoHeader));
            // This unmanaged block is freed once the bitmap has been imported.
            IntPtr bitmapInfoHeaderIntPtr = Marshal.AllocHGlobal(headerSize);
            Marshal.StructureToPtr(bitmapInfoHeader, bitmapInfoHeaderIntPtr, false);

            // Get the image data from the image.
            Rectangle rect = new Rectangle(0, 0, bmpImage.Width, bmpImage.Height);
            // Locking as 24bpp makes GDI+ convert other pixel formats, matching the header's
            // 24-bit count.
            var bmpData = bmpImage.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
            var imageDataIntPtr = bmpData.Scan0;

            // Pointers are narrowed to int, which only holds addresses in a 32-bit process; in
            // 64-bit the cast can overflow.
            bitmap.ImportBitmap((int)bitmapInfoHeaderIntPtr, (int)imageDataIntPtr);

            bmpImage.UnlockBits(bmpData);
            Marshal.FreeHGlobal(bitmapInfoHeaderIntPtr);
            return image;
        }

        private BitmapInfoHeader GetBitmapInfoHeader(Bitmap bmpImage)
        {
            BitmapInfoHeader bitmapInfoHeader = new BitmapInfoHeader();

            bitmapInfoHeader.biSize = (uint)Marshal.SizeOf(typeof(BitmapInfoHeader));
            bitmapInfoHeader.biWidth = bmpImage.Width;
            bitmapInfoHeader.biHeight = bmpImage.Height;
            bitmapInfoHeader.biPlanes = 1;
            bitmapInfoHeader.biBitCount = 24; // always Format24bppRgb
            bitmapInfoHeader.biCompression = 0; // always Compression BitmapCompressionMethod.Rgb
            // Ignores the 4-byte row padding of 24bpp scan lines. Example: width 10, height 2
            // gives 3*10*2 = 60, while the locked data holds 32 bytes per row, 64 in all.
            bitmapInfoHeader.biSizeImage = (uint)(bitmapInfoHeader.biBitCount / 8 * bitmapInfoHeader.biWidth * bitmapInfoHeader.biHeight); //hack, otherwise internal import export error on lft

            //Windows 7 does not care about the following values.
            //By below values Cascade SDK will use the dpi to calculate the image size, which causes the error on windows 7 machine (related to dpi), because the value is unreasonable
            bitmapInfoHeader.biXPelsPerMeter = 0;
            bitmapInfoHeader.biYPelsPerMeter = 0;

            bitmapInfoHeader.biClrUsed = 0;
            bitmapInfoHeader.biClrImportant = 0;
            return bitmapInfoHeader;
        }

        /// <summary>
        /// Field order and types follow the Win32 BITMAPINFOHEADER layout (40 bytes), which
        /// StructureToPtr writes as declared.
        /// </summary>
        private struct BitmapInfoHeader
        {
            public uint biSize;
            public int biWidth;
            public int biHeight;
            public ushort biPlanes;
            public ushort biBitCount;
            public uint biCompression;
            public uint biSizeImage;
            public int biXPelsPerMeter;
            public int biYPelsPerMeter;
            public uint biClrUsed;
            public uint biClrImportant;

            private void Init()
            {
                biSize = (uint)Marshal.SizeOf(this);
            }
        }
    }
}
