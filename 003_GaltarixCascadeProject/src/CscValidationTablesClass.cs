/*
 * Wraps the native collection of validation tables through COM interop, with each extern call
 * forwarded to the object behind the Guid. Tables are added as interface pointers and removed by
 * index. They can be looked up by tab index or by field name, and a name can be tested for
 * existence.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("F2C2BEE3-ABAF-4268-8FB8-1105C656C552"), ComImport]
    public class CscValidationTablesClass : ICscValidationTables, CscValidationTables
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationTable pNewTable);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTable get_ItemByTabIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Looks a table up by the name of a field instead of by position, returning it as a
        /// runtime callable wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTable get_ItemByFieldName([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    }
}
