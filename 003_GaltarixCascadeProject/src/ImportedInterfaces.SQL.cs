/*
 * Early-bound COM declarations for building and running an engine SQL query and reading its
 * result. A query collects select fields, a row limit, where conditions or a custom where text,
 * and ExecuteQuery returns a recordset. A recordset hands out rows by index, and a row hands out
 * cells by name or by index. Each interface here is dual, so the declaration order of its members
 * sets the vtable slots that early-bound calls use.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [Guid("DFA5BD3E-AF50-43B1-B1EB-49E3C35BB949"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscSQLQuery
    {
        [DispId(1)]
        void AddSelectField([In, MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);
        [DispId(2)]
        void AddSelectTop([In] int NrRecords);
        [DispId(3)]
        void AddSelectTopField([In] int NrRecords, 
                [In, MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);
        /// <summary>
        /// The operand is passed as BSTR text, and pVal is the comparison operator from
        /// CscOperatorType.
        /// </summary>
        [DispId(6)]
        void AddWhereField([In, MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField,
                    [In] CscOperatorType pVal,
                    [In, MarshalAs(UnmanagedType.BStr)] string Operand);
        [DispId(7)]
        void AddSelectCountField([In, MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);
        [DispId(8)]
        void AddSelectDistinctField([In, MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);
        [DispId(9)]
        void SetCustomWhere([In, MarshalAs(UnmanagedType.BStr)] string CustomWhere);
        [DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLRecordset ExecuteQuery();
    }

    [ComImport]
    [Guid("7CB43E15-1CD7-47D4-9689-2C58023ECFFC"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscSQLRecordset
    {
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLRow RowByIndex([In] int Index);
    }

    [ComImport]
    [Guid("73EB55EA-4B45-46CB-B394-8D3AB9F2F521"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscSQLRow
    {
        /// <summary>
        /// A cell can be taken either by its column name or by its index.
        /// </summary>
        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLCell CellByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLCell CellByIndex([In] int Index);
    }

    /// <summary>
    /// DispId 0 together with DefaultMember makes ItemByIndex the default member, so late-bound
    /// callers can index the collection directly as rows(i).
    /// </summary>
    [ComImport]
    [DefaultMember("ItemByIndex"), Guid("B6C29CFF-22E4-485B-A991-1F7CA41E97E6"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscSQLRows
    {
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLRow ItemByIndex([In] int Index);
    }
}
