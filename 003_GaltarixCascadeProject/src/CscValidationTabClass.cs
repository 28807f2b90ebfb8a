/*
 * Binds a native validation tab object through COM interop, exposing only Clear, which the runtime
 * forwards to that object.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("0765C1C3-4BE7-44f3-A8DF-E3D71D721541"), ComImport]
    public class CscValidationTabClass : ICscValidationTab, CscValidationTab
    {
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
    }
}
