/*
 * Wraps a COM collection of field definitions that can be addressed by index or by name, and
 * get_ItemName and get_ItemIndex convert between the two. Lookups return CscFieldDef interfaces.
 * Items are added either as finished definitions through Add or built from a name and a
 * CscExtractionFieldType through AddByName, and they are removed by index, by name, or through
 * Remove's VARIANT argument. All members are extern and forwarded to the COM object.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("703F2264-56DA-4B64-854D-42A6BE901A2B")]
    [ComImport()]
    public partial class CscFieldDefsClass : ICscFieldDefs, CscFieldDefs
    {
        
        // Properties
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldDef get_ItemByIndex([In()] int Index);
        
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(3)]
        public virtual extern CscFieldDef get_ItemByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern string get_ItemName([In()] int Index);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern int get_ItemIndex([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Remove([MarshalAs(UnmanagedType.Struct), In()] object Index);
        
        /// <summary>
        /// Remove above marshals its object argument as a VARIANT, so both an int and a string
        /// compile there. RemoveByIndex and RemoveByName fix the argument type at compile time
        /// instead.
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([In()] int Index);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Rename([In(), MarshalAs(UnmanagedType.BStr)] string OldName, [In(), MarshalAs(UnmanagedType.BStr)] string NewName);
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemExists([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In()] CscFieldDef pNewField);
        
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemExistsRec([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// GroupName is optional: when a C# caller leaves it out, the compiler passes Type.Missing,
        /// which interop sends to the COM object as an absent VARIANT argument.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern CscFieldDef AddByName([In(), MarshalAs(UnmanagedType.BStr)] string Name, [In()] CscExtractionFieldType FieldType, [MarshalAs(UnmanagedType.Struct), Optional(), In()] object GroupName);
        
        /// <summary>
        /// Insert is hidden from type-library browsers. It takes the index first, then the
        /// definition, then a field type that is given separately from the definition.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void Insert([In()] int Index, [MarshalAs(UnmanagedType.Interface), In()] CscFieldDef pNewField, [In()] CscExtractionFieldType FieldType);
    }
}
