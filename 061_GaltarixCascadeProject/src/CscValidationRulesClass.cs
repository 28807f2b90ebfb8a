/*
 * Wraps an unmanaged COM collection of validation rules that hands out items as rule objects.
 * Members address rules either by position or by name. ItemExists, get_ItemName and get_ItemIndex
 * translate between the two, so a caller can check a name before a by-name call, or turn a name
 * into a position for Move or RemoveByIndex.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [Guid("A4C629A0-E3CA-4CD5-BC74-B4DFC7E33B8B"), TypeLibType((TypeLibTypeFlags.FCanCreate)), ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscValidationRulesClass : ICscValidationRules, CscValidationRules {
        // Methods
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationRule get_ItemByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationRule get_ItemByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        /// <summary>
        /// Remove takes a VARIANT built from the boxed argument's runtime type. RemoveByIndex and
        /// RemoveByName, by contrast, fix the argument type in their signatures.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Remove([MarshalAs(UnmanagedType.Struct), In] object Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void RemoveByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void Rename([MarshalAs(UnmanagedType.BStr), In] string OldName, [MarshalAs(UnmanagedType.BStr), In] string NewName);
        /// <summary>
        /// Both arguments are positions of the kind get_ItemIndex returns, so a rule known only by
        /// name is located first and then moved.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The new rule is passed as a COM interface pointer.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationRule pNewValRule);
    }
}
