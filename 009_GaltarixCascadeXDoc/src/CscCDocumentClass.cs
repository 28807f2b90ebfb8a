/*
 * Presents a creatable COM document whose Load and Save calls take a file name marshalled as a
 * BSTR. The other members act on that same object through its implemented interfaces, because no
 * class interface is generated.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("2DD7A622-4395-46AD-B4A9-53EA07801BB8"), ClassInterface(ClassInterfaceType.None)]
public partial class CscCDocumentClass : ICscCDocument, CscCDocument
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    public virtual extern void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(2)]
    public virtual extern void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(6)]
    public virtual extern void UnloadImages();
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(7)]
    public virtual extern bool FileTimeModified();
    /// <summary>
    /// This member is hidden from type library browsers. All four arguments are inbound only: two
    /// strings cross as BSTRs and two are int positions.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(8)]
    public virtual extern void ReplaceSourceFile([In, MarshalAs(UnmanagedType.BStr)] string path, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int PageIndex, [In] int PageOffsetInMulitTIFF);
}
}
