// Stand-in for the native engine's image type library wrapper Galtarix.Cascade.Image (ICscImage, its coclass
// interface CscImage and the coclass that COM creates for it), which no file of the suite holds: only the members that
// callers use.
namespace Galtarix.Cascade.Image
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.XDoc;

    [ComImport, Guid("60625B09-783A-4B2D-9023-75EDA32D4992"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscImage
    {
        [DispId(1)]
        void Load([MarshalAs(UnmanagedType.BStr)] string FileName, int PageIndex = 0);
        [DispId(2)]
        void Save([MarshalAs(UnmanagedType.BStr)] string FileName, CscImageFileFormat FileFormat = CscImageFileFormat.CscImgFileFormatUnknown);
        [DispId(3)]
        int Width { get; }
        [DispId(4)]
        int Height { get; }
        [DispId(5)]
        int BitsPerSample { get; }
        [DispId(6)]
        int SamplesPerPixel { get; }
        [DispId(7)]
        double XResolution { get; }
        [DispId(8)]
        double YResolution { get; }
        [DispId(9)]
        CscImageFileFormat FileFormat { get; }
        [DispId(12)]
        int StgFilterControl(CscImageFileFormat FileFormat, CscStgControlOptions Opt, [MarshalAs(UnmanagedType.BStr)] string path, int Arg1 = 0, int Arg2 = 0);
        [DispId(13)]
        void CreateImage(CscImageColorFormat ColorFormat, int Width, int Height, double XRes, double YRes);
        [DispId(14)]
        void CopyRect([MarshalAs(UnmanagedType.Interface)] ICscImage pSrcImage, int SrcX, int SrcY, int DestX, int DestY, int Width, int Height);
        [DispId(16)]
        string Filename { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(17)]
        void RotateImage(CscRotationInfo Rotation);
        [DispId(21)]
        void CopyRectSafe([MarshalAs(UnmanagedType.Interface)] ICscImage pSrcImage, int SrcX, int SrcY, int DestX, int DestY, int Width, int Height, bool Clear);
        [DispId(22)]
        bool IsBinary { get; }
        [DispId(24)]
        bool IsColor { get; }
        bool SupportsMultiplePages { get; }
        [return: MarshalAs(UnmanagedType.Interface)]
        CscImage BinarizeWithVRS();
        [DispId(30)]
        System.IntPtr GetHbitmap();
        [DispId(31)]
        void DeleteHbitmap(System.IntPtr ppHbitmap);
        [DispId(33)]
        void LoadAsThumbnail([MarshalAs(UnmanagedType.BStr)] string FileName, int PageIndex, int MaxWidth, int MaxHeight);
    }

    /// <summary>Creating CscImage creates the engine's image as a COM object (CscImageComClass).</summary>
    [ComImport, Guid("3F6F1C2E-8D4B-3A57-B0C2-9E1D7A4F6B20"), CoClass(typeof(CscImageComClass))]
    public interface CscImage : ICscImage
    {
    }

    /// <summary>The engine's image coclass as COM creates it: a COM object, which Marshal.ReleaseComObject takes as it
    /// takes the engine's, with the managed CscImageClass behind it (libole32's CoCreateInstance has the engine
    /// stand-in's factory make it).</summary>
    [ComImport, Guid("3B18AE4B-2CEC-4337-9F45-91E55CC09ABE"), ClassInterface(ClassInterfaceType.None)]
    public class CscImageComClass : CscImage
    {
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern int BitsPerSample { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern int SamplesPerPixel { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern double XResolution { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern double YResolution { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern CscImageFileFormat FileFormat { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern string Filename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern bool IsBinary { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern bool IsColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        public virtual extern bool SupportsMultiplePages { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Load(string FileName, int PageIndex = 0);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Save(string FileName, CscImageFileFormat FileFormat = CscImageFileFormat.CscImgFileFormatUnknown);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern int StgFilterControl(CscImageFileFormat FileFormat, CscStgControlOptions Opt, string path, int Arg1 = 0, int Arg2 = 0);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CreateImage(CscImageColorFormat ColorFormat, int Width, int Height, double XRes, double YRes);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopyRect(ICscImage pSrcImage, int SrcX, int SrcY, int DestX, int DestY, int Width, int Height);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void RotateImage(CscRotationInfo Rotation);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopyRectSafe(ICscImage pSrcImage, int SrcX, int SrcY, int DestX, int DestY, int Width, int Height, bool Clear);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern CscImage BinarizeWithVRS();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern System.IntPtr GetHbitmap();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void DeleteHbitmap(System.IntPtr ppHbitmap);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void LoadAsThumbnail(string FileName, int PageIndex, int MaxWidth, int MaxHeight);
    }

    /// <summary>Import of a device-independent bitmap, reached by casting a CscImage.</summary>
    [ComImport, Guid("0B1D6E5A-52E1-3F0C-9C1B-6A3E2F8D4C71"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscImageBitmap
    {
        void ImportBitmap(int BitmapInfoHeader, int ImageData);
    }
}
