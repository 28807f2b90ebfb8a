/*
 * Declares a COM dual interface that colors a field label's text from three integer components (R,
 * G, B). ResetForeColor undoes that; its DispIds start at 5.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("55273ED4-2354-4AA2-9818-F4B023664E9D")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationFieldLabel
    {
        [DispId(5)]
        void SetForeColor([In] int R, [In] int G, [In] int B);
        [DispId(6)]
        void ResetForeColor();
    }
}
