namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Rows are reached by index only; this wrapper exposes no row count.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("efa99ebe-8e38-40f6-b62c-0346c60d651e"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLRecordsetClass : ICscSQLRecordset, CscSQLRecordset
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLRow RowByIndex([In] int Index);
    }
}
