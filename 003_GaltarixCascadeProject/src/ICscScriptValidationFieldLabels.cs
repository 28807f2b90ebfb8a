/*
 * Declares a COM dual interface for finding field labels by field name or by integer index.
 * get_ItemExists checks a field name first, and both lookups return CscScriptValidationFieldLabel
 * interface pointers.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("31BBD5B2-8522-4A9A-802D-D22B73B3EA86")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationFieldLabels
    {
        /// <summary>
        /// The get_ prefixed members are declared as plain methods rather than properties, so
        /// callers invoke them directly.
        /// </summary>
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string FieldName);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(3)]
        CscScriptValidationFieldLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(4)]
        CscScriptValidationFieldLabel get_ItemByIndex([In] int Index);
    }
}
