/*
 * Declares a COM dual interface for a PDF document. Callers can load and unload a file, read the
 * page count and page sizes, render a page into an ICscImage, and pull a page's words into a
 * string array. Each per-page call takes an int page index. Rendering has three forms: a given
 * resolution, a target size with an aspect-ratio choice, or bounds for a thumbnail.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace Galtarix.Memphis.Forms
{
    /// <summary>
    /// FNonExtensible tells late-bound callers that the interface's members are fixed at run time.
    /// </summary>
    [ComImport]
    [Guid("8FBD4A19-60A5-4659-9345-F1701DEE363A")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible)]
    public interface ICscPDFDocument
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetPageCount();
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Unload();
        /// <summary>
        /// Width and Height are passed by reference and are the variables the page size is meant to
        /// land in.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void GetPageDimensions([In] int lPageIndex, [In] ref int Width, [In] ref int Height);
        /// <summary>
        /// The returned COM interface pointer is marshaled as an ICscImage.
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImage([In] int lPageIndex, [In] int XRes, [In] int YRes);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageBySize([In] int lPageIndex, [In] int Width, [In] int Height, [In] bool bKeepAspectRatio);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageAsThumbnail([In] int lPageIndex, [In] int MaxThumbnailWidth, [In] int MaxThumbnailHeight);
        /// <summary>
        /// vWordArray is a SAFEARRAY of BSTRs passed by reference, so the callee can replace the
        /// caller's array. WordDelimiterChars goes in as a BSTR.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ExtractText([In] int lPageIndex, [In, MarshalAs(UnmanagedType.BStr)] string WordDelimiterChars, [In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] vWordArray);
    }
}
