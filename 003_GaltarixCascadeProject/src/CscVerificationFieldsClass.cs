/*
 * Wraps the native collection of verification fields through COM interop. A field can be added as
 * an interface pointer, removed by index, or checked for by name through the get_Exists property
 * getter, with each call forwarded to the native object.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("D786C603-15B3-4621-A783-4E8A09512FFB"), ComImport]
    public partial class CscVerificationFieldsClass : ICscVerificationFields, CscVerificationFields
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscVerificationField pNewField);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
