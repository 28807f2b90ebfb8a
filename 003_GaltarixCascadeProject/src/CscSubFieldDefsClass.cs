/*
 * Exposes a native collection of subfield definitions through COM interop, and each call is an
 * extern forwarded to the native object. Definitions are looked up by index or name, added,
 * removed by index, name or VARIANT, renamed, and checked for existence. get_ItemName and
 * get_ItemIndex map between name and position in both directions.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so COM clients reach these
    /// members only through ICscSubFieldDefs or CscSubFieldDefs.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("0C4119A1-DF2D-45C7-9E57-8C6A533B953E"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscSubFieldDefsClass : ICscSubFieldDefs, CscSubFieldDefs
    {
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSubFieldDef get_ItemByIndex([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSubFieldDef get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Add sits at DispId 4 here, while the structure-method and table-model collections place
        /// it at 12. Each class follows its own type library numbering.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscSubFieldDef NewSubField);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void Rename([MarshalAs(UnmanagedType.BStr), In] string OldName, [MarshalAs(UnmanagedType.BStr), In] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ItemExists([MarshalAs(UnmanagedType.BStr), In] string Name);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(11)]
        public virtual extern int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
