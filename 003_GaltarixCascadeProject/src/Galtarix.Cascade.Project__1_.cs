/*
 * Declares the COM-imported interface for a PDF document object. Through it, callers load a file,
 * read the page count and page size, render pages to ICscImage objects or thumbnails, extract
 * words from a page, and start or stop its PDF engine. The interface is dual, so callers may bind
 * through vtable slots in declaration order or late-bind by DispId.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project {
    /// <summary>
    /// FNonExtensible tells IDispatch callers that the object exposes no members beyond these
    /// DispIds at run time, and the Guid is the interface identifier used to query for it.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("8FBD4A19-60A5-4659-9345-F1701DEE363A")]
    [ComImport]
    public interface ICscPDFDocument
    {
        [DispId(1)]
        int GetPageCount();

        [DispId(2)]
        void Load([MarshalAs(UnmanagedType.BStr), In] string FileName);

        [DispId(3)]
        void Unload();

        [DispId(4)]
        void GetPageDimensions(int lPageIndex, [In] ref int Width, [In] ref int Height);

        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImage(int lPageIndex, int XRes, int YRes);

        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageBySize(int lPageIndex, int Width, int Height, bool bKeepAspectRatio);

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageAsThumbnail(int lPageIndex, int MaxThumbnailWidth, int MaxThumbnailHeight);

        [DispId(8)]
        void ExtractText(int lPageIndex, [MarshalAs(UnmanagedType.BStr), In] string WordDelimiterChars, [In] ref string[] vWordArray);

        [DispId(9)]
        void StartPDFLibEngine();

        [DispId(10)]
        void StopPDFLibEngine();

        [DispId(11)]
        void StopPDFLibEngineGracefully();

        [DispId(12)]
        bool IsEngineModeManual { get; [param: In] set; }

        [DispId(13)]
        void SetMTRefreshStep(int Step);
    }
}
