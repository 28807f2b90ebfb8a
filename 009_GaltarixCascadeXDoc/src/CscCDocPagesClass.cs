/*
 * Wraps a COM page collection whose three edit methods are all flagged hidden in the type library,
 * so object browsers omit them while managed code can still call them.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, Guid("0994730B-1143-4C59-82D0-E5065A880247"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
public partial class CscCDocPagesClass : ICscCDocPages, CscCDocPages
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(2)]
    public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscCDocPage pPage);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(3)]
    public virtual extern void Remove([In] int Index);
    /// <summary>
    /// The page and the position are both inbound only, and the page crosses as a COM interface
    /// pointer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(4)]
    public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscCDocPage pPage, [In] int Index);
}
}
