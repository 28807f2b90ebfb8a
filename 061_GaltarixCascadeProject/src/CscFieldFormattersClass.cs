/*
 * Wraps a COM collection of ICscFieldFormatter objects that can be addressed by index or by name.
 * get_ItemName maps an index to its name, but unlike CscFieldDefsClass this class has no
 * name-to-index getter. All members are extern and are forwarded through interop to the COM object
 * named by the GUID.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("0A78EA5D-3A85-4DF4-9920-1EF1066686A8")]
    [ComImport()]
    public partial class CscFieldFormattersClass : ICscFieldFormatters, CscFieldFormatters
    {
        
        // Properties
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern ICscFieldFormatter get_ItemByIndex([In()] int Index);
        
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern ICscFieldFormatter get_ItemByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern string get_ItemName([In()] int Index);
        
        // Methods
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In(), MarshalAs(UnmanagedType.Struct)] object Index);
        
        /// <summary>
        /// As in CscFieldDefsClass, Remove above takes a VARIANT, while RemoveByIndex and
        /// RemoveByName fix the argument type to an int or a string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void RemoveByIndex([In()] int Index);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void Rename([In(), MarshalAs(UnmanagedType.BStr)] string OldName, [In(), MarshalAs(UnmanagedType.BStr)] string NewName);
        
        /// <summary>
        /// ItemExists gives a boolean check on a name, which a caller can make before calling
        /// get_ItemByName, Rename or RemoveByName.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern bool ItemExists([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Add takes a finished formatter object and not a name, so the caller must build the
        /// ICscFieldFormatter before adding it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern void Add([In(), MarshalAs(UnmanagedType.Interface)] ICscFieldFormatter pNewFieldFormatter);
    }
}
