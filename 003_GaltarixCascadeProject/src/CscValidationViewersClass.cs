/*
 * Wraps the native collection of validation viewers through COM interop. Callers can add a viewer,
 * remove one by index, and test by name whether a viewer exists.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("EBE9E9E3-35C1-46F9-8A56-5AA31D05DEB4"), ComImport]
    public class CscValidationViewersClass : ICscValidationViewers, CscValidationViewers
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationViewer pNewViewer);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([In] int Index);

        /// <summary>
        /// Exists is a property getter that takes a name, so it appears here as the method
        /// get_Exists.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
