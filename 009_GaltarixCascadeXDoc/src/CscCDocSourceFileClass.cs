/*
 * Binds a creatable COM source-file object whose members add, read, find, delete and clear
 * external file references. Each reference is described by a file name, a file type and a
 * description, all passed as BSTR strings.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("3CF94E43-3767-4205-A478-311ACB0AF2B2"), ClassInterface(ClassInterfaceType.None)]
public partial class CscCDocSourceFileClass : ICscCDocSourceFile, CscCDocSourceFile
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(10)]
    public virtual extern void AddExternalFileReference([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string FileType, [MarshalAs(UnmanagedType.BStr)] string Description);
    /// <summary>
    /// The COM side fills the three out strings and the marshaller turns them into managed strings,
    /// so the caller does not need to initialise them.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(12)]
    public virtual extern void GetExternalFileReferenceByIndex(int Index, [MarshalAs(UnmanagedType.BStr)] out string FileName, [MarshalAs(UnmanagedType.BStr)] out string FileType, [MarshalAs(UnmanagedType.BStr)] out string Description);
    /// <summary>
    /// Index, FileName and Description are ref parameters, so they must be assigned before the call
    /// and are copied back afterwards alongside the bool result.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(13)]
    public virtual extern bool GetExternalFileReferenceByType([MarshalAs(UnmanagedType.BStr)] string FileType, ref int Index, [MarshalAs(UnmanagedType.BStr)] ref string FileName, [MarshalAs(UnmanagedType.BStr)] ref string Description);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(14)]
    public virtual extern void DeleteExternalFileReference(int Index);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(15)]
    public virtual extern void ClearExternalFileReferences();
}
}
