/*
 * Imports a COM row class that hands out CscSQLCell objects from the native row, looked up either
 * by name as a BSTR or by position. Rows come from CscSQLRecordset.RowByIndex or
 * CscSQLRows.ItemByIndex.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("8a3b1ca3-a43a-43b6-bdf8-676df5de4a42"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLRowClass : ICscSQLRow, CscSQLRow
    {
        // Methods
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLCell CellByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLCell CellByIndex([In] int Index);
    }
}
