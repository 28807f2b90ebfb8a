/*
 * Imports a creatable COM collection of language packages, reached by position or by name.
 * get_ItemName turns a position into a name, which get_ItemByName, ItemExists, RemoveByName and
 * Rename accept. The members are extern, so each call runs in the COM object.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport()]
    [Guid("EA316B73-85F9-4F79-AD77-8B16ED63FB62")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLanguagePackagesClass : ICscLanguagePackages, CscLanguagePackages {
        /// <summary>
        /// Position-based counterpart of get_ItemByName.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLanguagePackage get_ItemByIndex([In] int Index);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLanguagePackage get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Index is marshalled as a VARIANT (UnmanagedType.Struct), so a boxed int or a string can
        /// be passed; the COM object decides which kinds it accepts, while RemoveByIndex and
        /// RemoveByName each take a fixed type.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] [MarshalAs(UnmanagedType.Struct)] object Index);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RemoveByIndex([In] int Index);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RemoveByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Both names cross as BSTRs, and ItemExists(OldName) can be checked first.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Rename([In] [MarshalAs(UnmanagedType.BStr)] string OldName, [In] [MarshalAs(UnmanagedType.BStr)] string NewName);
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ItemExists([In] [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        
        /// <summary>
        /// Takes the whole package as a COM interface, unlike the name-based members.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscLanguagePackage pNewDict);
    }
}
