/*
 * Declares a COM class, identified by its GUID, that changes or restores the text colour of a
 * field label. The component applies it.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), ComImport, Guid("3E3F7221-5E4E-423B-B4FD-47261392648D")]
    public class CscScriptValidationFieldLabelClass : ICscScriptValidationFieldLabel, CscScriptValidationFieldLabel
    {
        /// <summary>
        /// Red, green and blue go over as separate ints, and none is validated here.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetForeColor(int R, int G, int B);
        /// <summary>
        /// Restores the label's default text colour. It does not reapply an earlier SetForeColor
        /// value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void ResetForeColor();
    }
}
