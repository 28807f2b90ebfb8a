/*
 * Exposes a native collection of table models through COM interop. It has the same index, name,
 * remove, rename and existence members at the same DispIds as the structure-method collection.
 * Beyond those, it adds Move, which takes two int positions.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("35A9EE20-6C7F-47F1-807F-2599ACC426F1"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscTableModelsClass : ICscTableModels, CscTableModels
    {
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscTableModel get_ItemByIndex([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscTableModel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The object parameter crosses as a VARIANT, so the boxed value's type reaches the native
        /// side together with the value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr), In] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pNewTableModel);
        /// <summary>
        /// From and To are int positions passed by value, and the reordering itself happens on the
        /// native side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern void Move([In] int From, [In] int To);
    }
}
