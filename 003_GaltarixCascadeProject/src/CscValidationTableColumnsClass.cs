/*
 * Wraps the native collection of validation table columns through COM interop. Columns are added
 * as interface pointers, then fetched or removed by an integer ID rather than by position in the
 * collection.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("6252B270-CC7B-4EB7-A06A-05B647248B87"), ComImport]
    public class CscValidationTableColumnsClass : ICscValidationTableColumns, CscValidationTableColumns
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationTableColumn pNewTableColumn);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByID([In] int GCID);

        /// <summary>
        /// Getter written as a method. It returns the column for the given ID as a runtime callable
        /// wrapper typed as CscValidationTableColumn.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTableColumn get_ItemByID([In] int ID);
    }
}
