/*
 * Wraps a COM collection of locator definitions that can be looked up, removed and renamed either
 * by integer position or by name, with Add for new entries and Move for reordering. get_ItemName
 * and get_ItemIndex translate between the two keys, so a caller holding a name can find its
 * position before a Move. All members are forwarded by the runtime to the COM object, and failing
 * HRESULTs come back as exceptions.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("e59dfd34-0808-47cc-9d59-2799d2fed0f9")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscLocatorDefsClass : ICscLocatorDefs, CscLocatorDefs {
        
        /// <summary>
        /// The get_ prefix with SpecialName follows the accessor form of an indexed property; this
        /// one looks up by position and the next by name, both returning a CscLocatorDef interface.
        /// </summary>
        [SpecialName()]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorDef get_ItemByIndex([In] int Index);

        [SpecialName()]
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorDef get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Index is marshaled as a VARIANT, so the value travels with its type tag: a boxed int
        /// becomes VT_I4 and a string VT_BSTR; which types the COM side accepts is decided there,
        /// and RemoveByIndex and RemoveByName are the typed forms.
        /// </summary>
        [DispId(4)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] [MarshalAs(UnmanagedType.Struct)] object Index);

        [DispId(5)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([In] int Index);
        
        [DispId(6)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(7)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Rename([In] [MarshalAs(UnmanagedType.BStr)] string OldName, [In] [MarshalAs(UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// ItemExists gives a bool test, which lets a caller check a name before get_ItemByName or
        /// Rename.
        /// </summary>
        [DispId(9)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemExists([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [SpecialName()]
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern string get_ItemName([In] int Index);

        [SpecialName()]
        [DispId(11)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern int get_ItemIndex([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// pNewLocator crosses as an interface pointer, so a CscLocatorDefClass instance is handed
        /// to the collection by reference.
        /// </summary>
        [DispId(12)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscLocatorDef pNewLocator);

        /// <summary>
        /// OldIndex and NewIndex are both positions in this collection; get_ItemIndex gives the
        /// position for a known name.
        /// </summary>
        [DispId(13)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);
    }
}
