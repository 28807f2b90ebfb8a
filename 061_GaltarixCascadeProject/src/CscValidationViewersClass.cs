/*
 * Wraps an unmanaged COM collection of viewers. Viewers are added as interface pointers, removed
 * by index and tested by name, and each call goes through COM.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [Guid("EBE9E9E3-35C1-46F9-8A56-5AA31D05DEB4"), TypeLibType((TypeLibTypeFlags.FCanCreate)), ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscValidationViewersClass : ICscValidationViewers, CscValidationViewers {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In] CscValidationViewer pNewViewer);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// The existence check is a COM property read by name, hence the get_ prefix and the BSTR
        /// argument.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_Exists([MarshalAs(UnmanagedType.BStr), In] string Name);
    }
}
