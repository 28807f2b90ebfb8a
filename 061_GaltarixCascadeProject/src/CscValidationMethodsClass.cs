/*
 * Wraps an unmanaged COM collection of validation methods. Items can be read by position or by
 * name, removed by position, by name or through a variant, renamed and added. Every member is
 * extern, so each call goes straight through COM to the unmanaged object, which holds all the
 * state.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [Guid("B252DB29-10B4-4488-B169-519578CB4382"), TypeLibType((TypeLibTypeFlags.FCanCreate)), ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscValidationMethodsClass : ICscValidationMethods, CscValidationMethods {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscValidationMethod get_ItemByIndex([In] int Index);
        /// <summary>
        /// Name lookup pairs with ItemExists, which answers by name without returning an item.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscValidationMethod get_ItemByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        /// <summary>
        /// The object parameter is marshalled as a VARIANT whose type the runtime takes from the
        /// boxed value: for example, a boxed int goes as VT_I4 and a string as VT_BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void RemoveByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        /// <summary>
        /// Both names travel as separate BSTRs, and the item is addressed by OldName.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Rename([MarshalAs(UnmanagedType.BStr), In] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ItemExists([MarshalAs(UnmanagedType.BStr), In] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] ICscValidationMethod pNewValidationMethod);
    }
}
