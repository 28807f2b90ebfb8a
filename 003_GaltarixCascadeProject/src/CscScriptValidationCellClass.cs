/*
 * Declares a COM class, identified by its GUID, that sets or clears the background colour of a
 * validation cell. Each call goes straight to the COM component.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), ComImport, Guid("E4B7084E-A210-4C91-AC31-E5D0E82C3A77"), TypeLibType((short) 2)]
    public class CscScriptValidationCellClass : ICscScriptValidationCell, CscScriptValidationCell
    {
        /// <summary>
        /// The three channels are separate ints, and no managed code clamps or checks them.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetBackColor(int R, int G, int B);
        /// <summary>
        /// Undoes SetBackColor by clearing the override rather than by setting a chosen colour.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetBackColor();
    }
}
