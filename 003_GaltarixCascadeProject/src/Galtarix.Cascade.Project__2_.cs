/*
 * Declares a COM-imported dual, dispatchable interface exposing Apply and RemovePPG, each
 * reachable by vtable slot or by its fixed DispId.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project {
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("F0192245-9C58-4405-A81C-65F0D4F12823")]
    [ComImport]
    public interface ICscPPGContainer
    {
        [DispId(1610743810)]
        void Apply();

        [DispId(1610743811)]
        void RemovePPG(bool bApplyChanges);
    }
}
