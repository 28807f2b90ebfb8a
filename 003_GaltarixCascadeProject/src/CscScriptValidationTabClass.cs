/*
 * Declares a COM class, identified by its GUID, whose only member makes its tab the active one.
 * The COM component does this.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("93831DD8-AFDE-469B-9668-274DABD39C31"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationTabClass : ICscScriptValidationTab, CscScriptValidationTab
    {
        /// <summary>
        /// Takes no argument and acts on the tab this object wraps.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Activate();
    }
}
