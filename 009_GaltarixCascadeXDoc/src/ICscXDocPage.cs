/*
 * Declares the COM dual interface for filling a page with words, lines, boxes, barcodes and anchor
 * zones, plus one hidden member that returns a single BSTR string for the page.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("DE78EA2F-4F28-4F35-A250-2CFD8CFC98A9")]
    public partial interface ICscXDocPage
    {
        /// <summary>
        /// Each Add member takes one object, so building a page takes one call per word, line, box,
        /// barcode or anchor zone.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        void AddWord([MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        void AddLine([In, MarshalAs(UnmanagedType.Interface)] CscXDocLine pLine);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        void AddBox([In, MarshalAs(UnmanagedType.Interface)] CscXDocBox pBox);
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        void AddBarcode([In, MarshalAs(UnmanagedType.Interface)] CscXDocBarcode pBarcode);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        void AddAnchorZone([In, MarshalAs(UnmanagedType.Interface)] CscXDocAnchorZone pAnchorZone);
        /// <summary>
        /// FHidden keeps ToHOcr out of type-library browsing, but early-bound and late-bound
        /// callers can still invoke it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x20), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string ToHOcr();
    }
}
