/*
 * Declares a dispatch-only COM event interface for validation that spans several fields. Validate
 * receives the validation items with a document, and ValidateFolderFields receives the same items
 * with a folder. Both return their verdict through the by-reference ErrDescription string and
 * ValidField flag, which the caller reads back after the call.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("B1944219-8884-4965-8E55-FA63768F079F")]
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _ICscMultiFieldScriptValidationEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Validate([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ValidateFolderFields([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
    }
}
