/*
 * Declares a COM class, identified by its GUID, whose only member tells the COM component to
 * refresh a mini viewer.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), Guid("D2C99C41-E03F-436B-81FB-DA7936FE24B6"), TypeLibType((short) 2), ComImport]
    public class CscScriptValidationMiniViewerClass : ICscScriptValidationMiniViewer, CscScriptValidationMiniViewer
    {
        /// <summary>
        /// Takes no argument, so it refreshes the viewer this object wraps.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Refresh();
    }
}
