/*
 * Declares a creatable COM coclass that exposes two indexed collections from a COM object: images,
 * read as ICscImage interfaces, and XDocuments, read as ICscXDocument interfaces, each with a BSTR
 * name. Its six extern methods are forwarded by the runtime to the COM object, and each DispId
 * gives a member its dispatch identifier. The class has no managed fields, so every count and item
 * comes from the COM object at the time of the call.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Constructing this class with new makes COM create the object registered under this GUID;
    /// with no registered server the constructor throws a COMException.
    /// </summary>
    [ComImport, Guid("DB9EE877-3060-4C8F-9A8C-2F794BBF1867"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscDebugInfoClass : ICscDebugInfo, CscDebugInfo
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern int GetImageCount();
        /// <summary>
        /// Index is passed on with no range check, and the COM object decides which values are
        /// valid.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscImage GetImage([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetImageName([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern int GetXDocCount();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscXDocument GetXDoc([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetXDocName([In] int Index);
    }
}
