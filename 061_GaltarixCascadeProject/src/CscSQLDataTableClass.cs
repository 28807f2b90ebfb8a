/*
 * Imports a COM data table class whose extern methods forward to the native object. FieldByName
 * and FieldByIndex return CscSQLTableField objects, which CscSQLQuery's AddSelect and AddWhere
 * methods take as arguments. CreateQuery supplies that query object.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("6d390d1e-022f-41e5-be9e-5a2f7f0820e3"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLDataTableClass : ICscSQLDataTable, CscSQLDataTable
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLTableField FieldByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLTableField FieldByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern int FieldCount();
        /// <summary>
        /// The returned query is built up and run through CscSQLQueryClass, ending in a
        /// CscSQLRecordset.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLQuery CreateQuery();
    }
}
