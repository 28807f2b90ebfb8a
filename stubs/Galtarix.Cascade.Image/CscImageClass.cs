// Stand-in for the native engine's image coclass (Galtarix.Cascade.Image.CscImageClass): a plain managed
// image over System.Drawing, so that code creating a CscImage runs under Mono. As the engine's image object, it is
// also the document model's ICscImage, which a page's GetImage gives (the engine stand-in's pages hand out one).
// Files are read and written through a stream of the managed file system, which resolves a path as the system knows
// it (a path written with "\" under MONO_IOMAP), where libgdiplus would open the path as given. A page of a file is
// binary where the file stores it with one bit per sample (libgdiplus loads a bitonal TIFF at more bits per pixel).
// An image that the image hands out (BinarizeWithVRS) is a COM object, as the engine's are: libole32 (stubs/ole32)
// puts a COM object of its own in front of it, which Marshal.ReleaseComObject takes. Only what callers use.
namespace Galtarix.Cascade.Image
{
    using System;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.XDoc;

    public class CscImageClass : CscImage, ICscImageBitmap, Galtarix.Cascade.XDoc.ICscImage
    {
        private Bitmap bitmap;
        private string fileName = string.Empty;
        private CscImageFileFormat fileFormat;
        private bool bitonalFile;

        private Bitmap Bits => bitmap ?? throw new InvalidOperationException("No image is loaded.");

        public virtual void Load(string FileName, int PageIndex = 0)
        {
            using (var file = File.OpenRead(FileName))
            using (var source = System.Drawing.Image.FromStream(file))
            {
                if (PageIndex > 0) source.SelectActiveFrame(FrameDimension.Page, PageIndex);
                SetBitmap(new Bitmap(source));
                CopyResolution(source, bitmap);
                fileFormat = FormatOf(source.RawFormat);
                // TIFF tag 258, BitsPerSample
                bitonalFile = Array.IndexOf(source.PropertyIdList, 0x102) >= 0 && BitConverter.ToInt16(source.GetPropertyItem(0x102).Value, 0) == 1;
            }
            fileName = FileName;
        }

        public virtual void Save(string FileName, CscImageFileFormat FileFormat = CscImageFileFormat.CscImgFileFormatUnknown)
        {
            var format = FileFormat == CscImageFileFormat.CscImgFileFormatUnknown ? fileFormat : FileFormat;
            // libgdiplus writes TIFF from 24- and 32-bit images only: an indexed (binary, grey) image is written as its
            // 24-bit copy, pixel for pixel (libgdiplus reads a bitonal TIFF as 24-bit too).
            var written = (Bits.PixelFormat & PixelFormat.Indexed) != 0 && ImageFormatOf(format).Equals(ImageFormat.Tiff) ? Copy24(Bits) : Bits;
            using (written == Bits ? null : written)
            using (var file = File.Create(FileName)) written.Save(file, ImageFormatOf(format));
            fileName = FileName;
            fileFormat = format;
        }

        public virtual int Width => Bits.Width;
        public virtual int Height => Bits.Height;
        public virtual int BitsPerSample => IsColor ? 8 : IsBinary ? 1 : 8;
        public virtual int SamplesPerPixel => IsColor ? 3 : 1;
        public virtual double XResolution => Bits.HorizontalResolution;
        public virtual double YResolution => Bits.VerticalResolution;
        public virtual CscImageFileFormat FileFormat => fileFormat;
        public virtual string Filename => fileName;
        public virtual bool IsBinary => Bits.PixelFormat == PixelFormat.Format1bppIndexed || bitonalFile;
        public virtual bool IsColor => !IsBinary && Bits.PixelFormat != PixelFormat.Format8bppIndexed && Bits.PixelFormat != PixelFormat.Format16bppGrayScale;
        public virtual bool SupportsMultiplePages => fileFormat != CscImageFileFormat.CscImgFileFormatUnknown && fileFormat <= CscImageFileFormat.CscImgFileFormatTIFFPACKBITS;

        /// <summary>Storage control of multi-page files: the page count is read from the file, the other options need no work here.</summary>
        public virtual int StgFilterControl(CscImageFileFormat FileFormat, CscStgControlOptions Opt, string path, int Arg1 = 0, int Arg2 = 0)
        {
            if (Opt != CscStgControlOptions.CscStgCtrlTIFFGetPageCount) return 0;
            using (var file = File.OpenRead(path))
            using (var source = System.Drawing.Image.FromStream(file)) return source.GetFrameCount(FrameDimension.Page);
        }

        public virtual void CreateImage(CscImageColorFormat ColorFormat, int Width, int Height, double XRes, double YRes)
        {
            var image = new Bitmap(Width, Height, PixelFormat.Format24bppRgb);
            using (var g = Graphics.FromImage(image)) g.Clear(Color.White);
            image.SetResolution((float)XRes, (float)YRes);
            SetBitmap(ColorFormat == CscImageColorFormat.CscImgColFormatBinary ? ToBinary(image) : image);
        }

        public virtual void CopyRect(ICscImage pSrcImage, int SrcX, int SrcY, int DestX, int DestY, int Width, int Height)
        {
            var source = Behind(pSrcImage).Bits;
            var target = Copy24(Bits);
            using (var g = Graphics.FromImage(target))
                g.DrawImage(source, new Rectangle(DestX, DestY, Width, Height), new Rectangle(SrcX, SrcY, Width, Height), GraphicsUnit.Pixel);
            SetBitmap(IsBinary ? ToBinary(target) : target);
        }

        /// <summary>CopyRect clipped to both images; Clear first whitens the target rectangle.</summary>
        public virtual void CopyRectSafe(ICscImage pSrcImage, int SrcX, int SrcY, int DestX, int DestY, int Width, int Height, bool Clear)
        {
            if (Clear)
                using (var g = Graphics.FromImage(Bits.PixelFormat == PixelFormat.Format24bppRgb ? Bits : Replace24()))
                    g.FillRectangle(Brushes.White, DestX, DestY, Width, Height);
            Width = Math.Min(Width, Math.Min(pSrcImage.Width - SrcX, this.Width - DestX));
            Height = Math.Min(Height, Math.Min(pSrcImage.Height - SrcY, this.Height - DestY));
            if (Width > 0 && Height > 0) CopyRect(pSrcImage, SrcX, SrcY, DestX, DestY, Width, Height);
        }

        public virtual void RotateImage(CscRotationInfo Rotation)
        {
            switch (Rotation)
            {
                case CscRotationInfo.CscImgRotation90Right: Bits.RotateFlip(RotateFlipType.Rotate90FlipNone); break;
                case CscRotationInfo.CscImgRotation90Left: Bits.RotateFlip(RotateFlipType.Rotate270FlipNone); break;
                case CscRotationInfo.CscImgRotation180: Bits.RotateFlip(RotateFlipType.Rotate180FlipNone); break;
            }
        }

        /// <summary>A bitonal copy of the image (threshold at half brightness).</summary>
        public virtual CscImage BinarizeWithVRS()
        {
            var result = new CscImageClass { fileName = fileName, fileFormat = fileFormat };
            result.SetBitmap(ToBinary(Bits));
            IntPtr front = GaltarixComWrap(Marshal.GetIUnknownForObject(result));
            // As for an engine object that the engine stand-in hands out (ComFront): its COM interface stays valid until
            // the front lets it go.
            GC.SuppressFinalize(result);
            try
            {
                return (CscImage)Marshal.GetObjectForIUnknown(front);
            }
            finally
            {
                Marshal.Release(front);
            }
        }

        /// <summary>The image stand-in behind an image, also where it comes as a COM object.</summary>
        private static CscImageClass Behind(ICscImage image)
        {
            if (!Marshal.IsComObject(image)) return (CscImageClass)image;
            IntPtr unknown = Marshal.GetIUnknownForObject(image);
            try
            {
                return (CscImageClass)Marshal.GetObjectForIUnknown(GaltarixComTarget(unknown));
            }
            finally
            {
                Marshal.Release(unknown);
            }
        }

        /// <summary>Takes a BITMAPINFOHEADER and 24-bit bottom-up pixel rows from unmanaged memory.</summary>
        public virtual void ImportBitmap(int BitmapInfoHeader, int ImageData)
        {
            var header = new IntPtr(BitmapInfoHeader);
            int width = Marshal.ReadInt32(header, 4), height = Marshal.ReadInt32(header, 8);
            int xPelsPerMeter = Marshal.ReadInt32(header, 24), yPelsPerMeter = Marshal.ReadInt32(header, 28);
            int stride = (width * 3 + 3) & ~3;
            var image = new Bitmap(width, Math.Abs(height), PixelFormat.Format24bppRgb);
            var data = image.LockBits(new Rectangle(0, 0, width, Math.Abs(height)), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb);
            var row = new byte[stride];
            for (int y = 0; y < Math.Abs(height); y++)
            {
                Marshal.Copy(new IntPtr(ImageData + y * stride), row, 0, stride);
                Marshal.Copy(row, 0, data.Scan0 + (height > 0 ? Math.Abs(height) - 1 - y : y) * data.Stride, stride);
            }
            image.UnlockBits(data);
            if (xPelsPerMeter > 0 && yPelsPerMeter > 0) image.SetResolution(xPelsPerMeter * 0.0254f, yPelsPerMeter * 0.0254f);
            SetBitmap(image);
        }

        /// <summary>A GDI bitmap of the image; the caller hands it back to DeleteHbitmap.</summary>
        public virtual IntPtr GetHbitmap() => Bits.GetHbitmap();

        /// <summary>Frees a handle from GetHbitmap: a GDI object on Windows, a GDI+ image under Mono's libgdiplus.</summary>
        public virtual void DeleteHbitmap(IntPtr ppHbitmap)
        {
            if (Environment.OSVersion.Platform == PlatformID.Win32NT) DeleteObject(ppHbitmap);
            else GdipDisposeImage(ppHbitmap);
        }

        /// <summary>Loads one page scaled down, keeping its proportions, to fit MaxWidth x MaxHeight.</summary>
        public virtual void LoadAsThumbnail(string FileName, int PageIndex, int MaxWidth, int MaxHeight)
        {
            Load(FileName, PageIndex);
            double scale = Math.Min(1.0, Math.Min((double)MaxWidth / Bits.Width, (double)MaxHeight / Bits.Height));
            if (scale >= 1.0) return;
            var thumbnail = new Bitmap(Bits, Math.Max(1, (int)(Bits.Width * scale)), Math.Max(1, (int)(Bits.Height * scale)));
            thumbnail.SetResolution((float)(Bits.HorizontalResolution * scale), (float)(Bits.VerticalResolution * scale));
            SetBitmap(thumbnail);
        }

        [DllImport("gdi32.dll")]
        private static extern bool DeleteObject(IntPtr hObject);

        [DllImport("gdiplus")]
        private static extern int GdipDisposeImage(IntPtr image);

        [DllImport("ole32")]
        private static extern IntPtr GaltarixComWrap(IntPtr unknown);

        [DllImport("ole32")]
        private static extern IntPtr GaltarixComTarget(IntPtr pointer);

        private void SetBitmap(Bitmap image)
        {
            bitmap?.Dispose();
            bitmap = image;
            bitonalFile = false;
        }

        private Bitmap Replace24()
        {
            var image = Copy24(Bits);
            SetBitmap(image);
            return image;
        }

        /// <summary>A 24-bit copy of the image, pixel for pixel, at its resolution.</summary>
        private static Bitmap Copy24(Bitmap source)
        {
            var image = new Bitmap(source.Width, source.Height, PixelFormat.Format24bppRgb);
            CopyResolution(source, image);
            using (var g = Graphics.FromImage(image)) g.DrawImage(source, new Rectangle(0, 0, source.Width, source.Height));
            return image;
        }

        private static Bitmap ToBinary(Bitmap source)
        {
            var result = new Bitmap(source.Width, source.Height, PixelFormat.Format1bppIndexed);
            CopyResolution(source, result);
            var data = result.LockBits(new Rectangle(0, 0, result.Width, result.Height), ImageLockMode.WriteOnly, PixelFormat.Format1bppIndexed);
            var row = new byte[data.Stride];
            for (int y = 0; y < source.Height; y++)
            {
                Array.Clear(row, 0, row.Length);
                for (int x = 0; x < source.Width; x++)
                    if (source.GetPixel(x, y).GetBrightness() >= 0.5f) row[x >> 3] |= (byte)(0x80 >> (x & 7));
                Marshal.Copy(row, 0, data.Scan0 + y * data.Stride, row.Length);
            }
            result.UnlockBits(data);
            return result;
        }

        private static void CopyResolution(System.Drawing.Image from, Bitmap to)
        {
            if (from.HorizontalResolution > 0 && from.VerticalResolution > 0) to.SetResolution(from.HorizontalResolution, from.VerticalResolution);
        }

        private static CscImageFileFormat FormatOf(ImageFormat format) =>
            format.Equals(ImageFormat.Tiff) ? CscImageFileFormat.CscImgFileFormatTIFFFaxG4 :
            format.Equals(ImageFormat.Bmp) ? CscImageFileFormat.CscImgFileFormatBMP :
            format.Equals(ImageFormat.Jpeg) ? CscImageFileFormat.CscImgFileFormatJPG :
            format.Equals(ImageFormat.Png) ? CscImageFileFormat.CscImgFileFormatPNG :
            format.Equals(ImageFormat.Gif) ? CscImageFileFormat.CscImgFileFormatGIF : CscImageFileFormat.CscImgFileFormatUnknown;

        private static ImageFormat ImageFormatOf(CscImageFileFormat format) =>
            format == CscImageFileFormat.CscImgFileFormatBMP ? ImageFormat.Bmp :
            format == CscImageFileFormat.CscImgFileFormatJPG ? ImageFormat.Jpeg :
            format == CscImageFileFormat.CscImgFileFormatPNG ? ImageFormat.Png :
            format == CscImageFileFormat.CscImgFileFormatGIF ? ImageFormat.Gif : ImageFormat.Tiff;
    }
}
