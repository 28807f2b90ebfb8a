/*
 * Declares a COM dual interface for finding validation fields by name or by integer index.
 * get_ItemExists lets a caller test a name before calling get_ItemByName.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("AE31318D-9D37-4C80-BBC5-2EED9E3EAEDA")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationFields
    {
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Names cross as BSTRs, and both lookups return CscScriptValidationField interface
        /// pointers.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationField get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(4)]
        CscScriptValidationField get_ItemByIndex([In] int Index);
    }
}
