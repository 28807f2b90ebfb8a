namespace Galtarix.Cascade.Project
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// DefaultMember makes ItemByIndex the indexer, so a script indexing with a number gets a row.
    /// </summary>
    [ComImport, DefaultMember("ItemByIndex"), Guid("c9dd276a-85c0-41f5-b683-8c09115941aa"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSQLRowsClass : ICscSQLRows, CscSQLRows
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLRow ItemByIndex([In] int Index);
    }
}
