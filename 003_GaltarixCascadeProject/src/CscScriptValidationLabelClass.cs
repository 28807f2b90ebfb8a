/*
 * Declares a COM class, identified by its GUID, that sets or restores the text colour of a label.
 * The component does the work.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), Guid("7372E341-D51B-495F-BEE8-C9A14A23F8FB"), ComImport, TypeLibType((short) 2)]
    public class CscScriptValidationLabelClass : ICscScriptValidationLabel, CscScriptValidationLabel
    {
        /// <summary>
        /// Takes red, green and blue as separate ints, and none is range-checked in managed code.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetForeColor(int R, int G, int B);
        /// <summary>
        /// Returns the label to its default text colour instead of restoring an earlier
        /// SetForeColor value.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetForeColor();
    }
}
