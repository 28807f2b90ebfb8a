/*
 * Declares a COM dispatch interface with six members, each taking a CscXDocument, and the two
 * locate members also take a locator name string. Calls go through IDispatch by dispatch ID, so
 * each call is bound by its DispId value, not by the method's order or name.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport marks this as an existing COM interface, so the Guid must match that interface's
    /// IID, or casts to it fail.
    /// </summary>
    [Guid("B161B60F-F8B5-466B-AD6E-2FF16521B5E8"), TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscScriptClassEvents
    {
        /// <summary>
        /// InternalCall, as on the other members, leaves the body to the runtime's COM interop;
        /// DispIds 1 through 6 must stay unique and unchanged.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void BeforeExtract([MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void AfterExtract([MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Validated([MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void AfterProcess([MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc);
        /// <summary>
        /// LocatorName is passed by value as a BSTR alongside the document, and AfterLocate below
        /// uses the same pair.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void BeforeLocate([MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] string LocatorName);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        void AfterLocate([MarshalAs(UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] string LocatorName);
    }
}
