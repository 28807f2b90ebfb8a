/*
 * Declares a COM dual interface that expands or collapses a validation group. Both of its methods
 * take no arguments and sit at DispIds 6 and 7.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("3C7214A6-A90C-4EEF-87D4-5C2406935C9F")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationGroup
    {
        [DispId(6)]
        void Expand();
        [DispId(7)]
        void Collapse();
    }
}
