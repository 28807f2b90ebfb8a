/*
 * Declares a COM-imported dual interface for loading and unloading a file by name, reading the
 * page count and page dimensions, rendering a page to an ICscImage at a given resolution, size or
 * thumbnail bound, and extracting a page's words into a string array.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("8FBD4A19-60A5-4659-9345-F1701DEE363A")]
    public interface ICscPDFDocument
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        int GetPageCount();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Unload();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void GetPageDimensions([In] int lPageIndex, [In] ref int Width, [In] ref int Height);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImage([In] int lPageIndex, [In] int XRes, [In] int YRes);

        /// <summary>
        /// bKeepAspectRatio is marshaled as a VARIANT_BOOL, the COM interop default for bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageBySize([In] int lPageIndex, [In] int Width, [In] int Height, [In] bool bKeepAspectRatio);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageAsThumbnail([In] int lPageIndex, [In] int MaxThumbnailWidth, [In] int MaxThumbnailHeight);

        /// <summary>
        /// vWordArray crosses as a SAFEARRAY of BSTR elements, so each managed string is converted
        /// to a BSTR for the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        void ExtractText([In] int lPageIndex, [In, MarshalAs(UnmanagedType.BStr)] string WordDelimiterChars, [In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] vWordArray);
    }
}
