/*
 * Exposes a native collection of structure methods to managed code, with each member an extern
 * forwarded by COM interop. Items are fetched by int index or by name and added as interface
 * pointers. They are removed by index, by name, or through a VARIANT argument, and are renamed or
 * tested for existence by name. get_ItemName maps an index back to its name.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("648C94B3-B7CA-4B15-824F-A3C2342C3722")]
    public partial class CscStructureMethodsClass : ICscStructureMethods, CscStructureMethods
    {
        /// <summary>
        /// SpecialName with the get_ prefix marks this as the getter of an indexed COM property,
        /// which C# calls here as an ordinary method with an argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscStructureMethod get_ItemByIndex([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscStructureMethod get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// UnmanagedType.Struct passes the object as a VARIANT, so the boxed value's type, for
        /// example int or string, travels with it to the native side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [MarshalAs(UnmanagedType.BStr), In] string NewName);
        /// <summary>
        /// DispId 8 is skipped between Rename and ItemExists, and 11 is skipped before Add. Callers
        /// that dispatch by number rely on these exact values.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscStructureMethod pNewStructureMethod);
    }
}
