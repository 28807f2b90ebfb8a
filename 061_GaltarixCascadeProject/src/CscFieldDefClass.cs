/*
 * Wraps a COM field definition whose members are all extern and forwarded to the COM object. Most
 * members work per table column and are keyed by the column name string: formatter names, the
 * confirm and always-valid flags, and reread profile ids. ComSourceInterfaces lists
 * _ICscFieldEvents as the COM event source interface, and the trailing pair of nulls ends that
 * list in the format the attribute expects. Clone, Copy and Equals carry the FHidden flag, so
 * type-library browsers do not list them, but C# code can still call them.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComSourceInterfaces("Galtarix.Cascade.Project._ICscFieldEvents\x0\x0")]
    [Guid("4011AC1C-5076-46AC-A22C-C5622D052C6B")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public partial class CscFieldDefClass : ICscFieldDef, CscFieldDef, _ICscFieldEvents_Event
    {
        
        // Methods
        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetColumnFormatting([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        /// <summary>
        /// AddColumnFormatting and SetColumnFormatting have the same signature, a column name
        /// followed by a formatter name, so code that swaps the two strings still compiles.
        /// </summary>
        [DispId(23)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddColumnFormatting([In(), MarshalAs(UnmanagedType.BStr)] string ColName, [In(), MarshalAs(UnmanagedType.BStr)] string FormatorName);
        
        [DispId(24)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DeleteColumnFormatting([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [DispId(25)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetColumnFormatting([In(), MarshalAs(UnmanagedType.BStr)] string ColName, [In(), MarshalAs(UnmanagedType.BStr)] string FormatorName);
        
        /// <summary>
        /// get_ColumnConfirm and set_ColumnConfirm share DispId 27 because they are the read and
        /// write halves of one COM property indexed by column name, and C# calls them as plain
        /// methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(27)]
        public virtual extern bool get_ColumnConfirm([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [DispId(27)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_ColumnConfirm([In(), MarshalAs(UnmanagedType.BStr)] string ColName, [In()] bool pVal);
        
        /// <summary>
        /// Same read and write pair as ColumnConfirm, sharing DispId 33.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(33)]
        public virtual extern bool get_ColumnAlwaysValid([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [DispId(33)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern void set_ColumnAlwaysValid([In(), MarshalAs(UnmanagedType.BStr)] string ColName, [In()] bool pVal);
        
        /// <summary>
        /// The reread profile id members work as a per-column int map, and
        /// get_ColumnRereadProfileIdExists reports whether a column has an entry before a caller
        /// reads it with GetColumnRereadProfileId.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        public virtual extern int GetColumnRereadProfileId([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [DispId(38)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddColumnRereadProfileId([In(), MarshalAs(UnmanagedType.BStr)] string ColName, [In()] int NewVal);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(39)]
        public virtual extern void DeleteColumnRereadProfileId([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [DispId(40)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetColumnRereadProfileId([In(), MarshalAs(UnmanagedType.BStr)] string ColName, [In()] int NewVal);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(41)]
        public virtual extern bool get_ColumnRereadProfileIdExists([In(), MarshalAs(UnmanagedType.BStr)] string ColName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(55)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldDef GetDefinition([In()] bool skipRootClass);
        
        [DispId(997)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldDef Clone([In(), MarshalAs(UnmanagedType.BStr)] string Name, [In(), MarshalAs(UnmanagedType.BStr)] string FieldName);
        
        [DispId(998)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Copy([MarshalAs(UnmanagedType.Interface), In()] CscFieldDef pOther);
        
        /// <summary>
        /// This Equals is an overload that takes a CscFieldDef; it does not override
        /// object.Equals(object). A call whose argument is typed as object, such as one made by a
        /// collection, therefore goes to the inherited Equals and never to this COM method.
        /// </summary>
        [DispId(999)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Equals([In(), MarshalAs(UnmanagedType.Interface)] CscFieldDef pOther);
    }
}
