/*
 * Declares a COM dual interface over a set of masked areas. Create returns a new
 * CscScriptMaskedArea interface pointer, and Remove takes an integer index.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("5E5045BF-5843-4404-AC12-1867FBC7F9B8")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptMaskedAreas
    {
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptMaskedArea Create();
        [DispId(3)]
        void Remove([In] int Index);
    }
}
