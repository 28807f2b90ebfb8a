/*
 * Declares a dual COM interface through which managed code drives an image object implemented
 * outside the runtime: loading and saving files, reading size, resolution and sample layout, and
 * editing pixels, rectangles and color channels. Calls go either through the vtable in declaration
 * order or through IDispatch by DispId, so both the member order and the DispId numbers must match
 * the COM object's interface. Methods that return ICscImage hand back interface pointers wrapped
 * by the runtime, so a result can be passed straight back in, as CopyRect and CopyRectSafe accept.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// ComImport makes the runtime bind to the existing COM type identified by this Guid rather
    /// than define a new one, so changing the Guid breaks every call.
    /// </summary>
    [ComImport, Guid("60625B09-783A-4B2D-9023-75EDA32D4992"), InterfaceType(ComInterfaceType.InterfaceIsDual), ComConversionLoss]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscImage
    {
        /// <summary>
        /// When PageIndex is omitted the C# caller passes 0, and FileName crosses as a BSTR.
        /// </summary>
        [DispId(1)]
        void Load([MarshalAs(UnmanagedType.BStr)] string FileName, int PageIndex = 0);
        /// <summary>
        /// Omitting FileFormat passes CscImgFileFormatUnknown, and C# compiles optional defaults
        /// into each call site, so changing the default takes effect only after callers are
        /// rebuilt.
        /// </summary>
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
        /// <summary>
        /// The [param: In] on the setter marks the assigned value as input only; the Pixel indexer
        /// and Redacted use the same pattern.
        /// </summary>
        [DispId(10)]
        CscPhotometricInterpretation PhotometricInterpretation { get; [param: In]set; }
        [DispId(11)]
        CscPlanarConfig PlanarConfig { get; }
        [DispId(12)]
        int StgFilterControl(CscImageFileFormat FileFormat, CscStgControlOptions Opt, [MarshalAs(UnmanagedType.BStr)] string path, int Arg1, int Arg2);
        [DispId(13)]
        void CreateImage([In] CscImageColorFormat ColorFormat, [In] int Width, [In] int Height, [In] double XRes, [In] double YRes);
        [DispId(14)]
        void CopyRect([In, MarshalAs(UnmanagedType.Interface)] ICscImage pSrcImage, [In] int SrcX, [In] int SrcY, [In] int DestX, [In] int DestY, [In] int Width, [In] int Height);
        [DispId(15)]
        double GetBlackness([In] int Left, [In] int Top, [In] int Width, [In] int Height);
        [DispId(16)]
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(17)]
        void RotateImage([In] CscRotationInfo Rotation);
        [DispId(18)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage ChangeColorFormat(CscImageColorFormat NewColorFormat);
        /// <summary>
        /// Each bool parameter of a COM interface method marshals as a VARIANT_BOOL by default.
        /// </summary>
        [DispId(19)]
        void ModifyColorChannel(bool ChangeRed, bool ChangeGreen, [In] bool ChangeBlue, int RedValue, int GreenValue, int BlueValue);
        [DispId(20)]
        void EraseRect([In] int Left, [In] int Top, [In] int Width, [In] int Height);
        [DispId(21)]
        void CopyRectSafe([In, MarshalAs(UnmanagedType.Interface)] ICscImage pSrcImage, [In] int SrcX, [In] int SrcY, [In] int DestX, [In] int DestY, [In] int Width, [In] int Height, [In] bool Clear);
        [DispId(22)]
        bool IsBinary { get; }
        [DispId(23)]
        bool IsGray { get; }
        [DispId(24)]
        bool IsColor { get; }
        /// <summary>
        /// IndexerName exposes this indexer as the member Pixel to callers outside C#, and x and y
        /// select the pixel whose int value is read or written.
        /// </summary>
        [IndexerName("Pixel")]
        [DispId(25)]
        int this[[In] int x, [In] int y] { get; [param: In]set; }
        [DispId(26)]
        void GetPixelRGB([In] int x, [In] int y, out int pR, out int pG, out int pB);
        [DispId(27)]
        void SetPixelRGB([In] int x, [In] int y, [In] int R, [In] int G, [In] int B);
        [DispId(28)]
        void Redact([In] int Left, [In] int Top, [In] int Width, [In] int Height);
        [DispId(29)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage DownScaleImage([In] int NewWidth, [In] int NewHeight, [In] bool bAdjustResolution);
        /// <summary>
        /// The returned IntPtr is a raw unmanaged handle that the garbage collector does not track,
        /// and DeleteHbitmap is the member declared to take such a value back.
        /// </summary>
        [DispId(30)]
        IntPtr GetHbitmap();
        [DispId(31)]
        void DeleteHbitmap([In] IntPtr ppHbitmap);
        [DispId(32)]
        bool Redacted { get; [param: In]set; }
        [DispId(33)]
        void LoadAsThumbnail([In, MarshalAs(UnmanagedType.BStr)] string FileName, int PageIndex, [In] int MaxWidth, [In] int MaxHeight);
        [DispId(34)]
        void DrawRectangle([In] int Left, [In] int Top, [In] int Width, [In] int Height, [In] int Color);
        [DispId(35)]
        bool VRS_Filter([In] int Filters);
        [DispId(36)]
        bool VRS_Despeckle([In] int Width, [In] int Height);
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage ScaleImage([In] int NewWidth, [In] int NewHeight, [In] bool bAdjustResolution);
        [DispId(38)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage BinarizeWithVRS();
    }
}
