/*
 * Declares a COM dual interface that sets a validation cell's background from three integer color
 * components (R, G, B). ResetBackColor clears that setting.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("8FC5441E-ABDF-4DD1-B6A7-3DEC0E08CD32")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationCell
    {
        [DispId(1)]
        void SetBackColor([In] int R, int G, int B);
        [DispId(2)]
        void ResetBackColor();
    }
}
