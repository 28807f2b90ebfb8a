/*
 * Declares a COM class, identified by its GUID, that expands or collapses a group. The COM
 * component keeps the expanded state.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None), ComImport, Guid("4D03B4DF-FCC8-4CFA-B488-64104BA8DC82")]
    public class CscScriptValidationGroupClass : ICscScriptValidationGroup, CscScriptValidationGroup
    {
        /// <summary>
        /// Expand and Collapse take no argument, so they act on the group this object represents.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Expand();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void Collapse();
    }
}
