/*
 * Wraps an unmanaged COM collection of validation tables. Tables are added as interface pointers,
 * removed by index, and looked up by tab index or by field name, while get_Exists tests a name.
 * Each call goes through COM to the unmanaged object.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [Guid("F2C2BEE3-ABAF-4268-8FB8-1105C656C552"), TypeLibType((TypeLibTypeFlags.FCanCreate)), ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscValidationTablesClass : ICscValidationTables, CscValidationTables {
        // Methods
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In] CscValidationTable pNewTable);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTable get_ItemByTabIndex([In] int Index);
        /// <summary>
        /// Answers a name check without returning a table, so callers can test for a table before a
        /// lookup that needs it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool get_Exists([MarshalAs(UnmanagedType.BStr), In] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTable get_ItemByFieldName([MarshalAs(UnmanagedType.BStr), In] string FieldName);
    }
}
