/*
 * Declares a dispatch-only COM event interface for a folder verification panel with three calls,
 * DispIds 1 to 3. Two calls take a string by reference, so a value assigned by the receiver goes
 * back to the caller as a BSTR.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// The Guid is the interface identifier COM matches on. It and each DispId must agree with the
    /// type library, or calls stop arriving.
    /// </summary>
    [Guid("17A4D87F-4488-41B2-8C7C-2F0BA720703C")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _ICscFolderVerificationPanelEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ScriptPanelGetFolderClassName([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ScriptLabelGetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ScriptLabelSetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    }
}
