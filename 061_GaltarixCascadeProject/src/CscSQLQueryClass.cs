/*
 * Imports a COM query class whose extern methods forward each call to the native object. A query
 * gets its fields from CscSQLDataTable and collects select and where parts through the Add methods
 * and SetCustomWhere. ExecuteQuery then returns a CscSQLRecordset, and RowByIndex on that
 * recordset gives CscSQLRow objects whose cells are read by name or by index. Field arguments
 * cross the boundary as interface pointers and strings as BSTRs.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("ca14fe9a-ec40-472d-96b9-43c57d7b2ec8"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLQueryClass : ICscSQLQuery, CscSQLQuery
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void AddSelectField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern void AddSelectTop([In] int NrRecords);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSelectTopField([In] int NrRecords, [MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);
        /// <summary>
        /// The operand travels as a string whatever the field type, paired with a CscOperatorType
        /// comparison.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void AddWhereField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField, [In] CscOperatorType comparisonOperator, [In, MarshalAs(UnmanagedType.BStr)] string Operand);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void AddSelectCountField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSelectDistinctField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetCustomWhere([In, MarshalAs(UnmanagedType.BStr)] string CustomWhere);
        /// <summary>
        /// The returned recordset is read through CscSQLRecordsetClass.RowByIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLRecordset ExecuteQuery();
        /// <summary>
        /// Takes the same arguments as AddWhereField but is reached under its own DispId 11.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddWhereFieldWithOr([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField, [In] CscOperatorType comparisonOperator, [MarshalAs(UnmanagedType.BStr), In] string Operand);
    }
}
