/*
 * Wraps a COM source-file list that managed code fills by appending file entries or text, reorders
 * with Move, and prunes with Remove or Clear. Positions are plain int indexes passed inbound only.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("76B07E64-2A9F-456A-AA4B-E6720B72E14D")]
public partial class CscCDocSourceFilesClass : ICscCDocSourceFiles, CscCDocSourceFiles
{
    /// <summary>
    /// Unlike AppendText, this method returns an int that the COM side produces and hands back as
    /// the call's result.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    public virtual extern int AppendFile([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(2)]
    public virtual extern void AppendText([In, MarshalAs(UnmanagedType.BStr)] string Text);
    /// <summary>
    /// The underscore-prefixed insert methods carry the hidden flag, so type library browsers leave
    /// them out, but calls from managed code still reach the object.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(3)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    public virtual extern void _InsertFile([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(4)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    public virtual extern void _InsertText([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(5)]
    public virtual extern void Move([In] int FromIndex, [In] int ToIndex);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(6)]
    public virtual extern void Remove([In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(8)]
    public virtual extern void Clear();
}
}
