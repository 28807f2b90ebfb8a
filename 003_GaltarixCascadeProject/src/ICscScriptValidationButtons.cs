/*
 * Declares a COM dual interface for finding validation buttons by name or by integer index.
 * get_ItemExists lets a caller test a name before calling get_ItemByName.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("9BC0623A-0CDD-4A8C-A2A6-F4222B3DC079")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationButtons
    {
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Names cross as BSTRs, and both lookups return CscScriptValidationButton interface
        /// pointers.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationButton get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationButton get_ItemByIndex([In] int Index);
    }
}
