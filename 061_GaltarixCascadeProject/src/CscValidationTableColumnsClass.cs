/*
 * Wraps an unmanaged COM collection of table columns keyed by a numeric ID rather than by
 * position. Every member forwards its call through COM.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [TypeLibType((TypeLibTypeFlags.FCanCreate)), Guid("6252B270-CC7B-4EB7-A06A-05B647248B87"), ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscValidationTableColumnsClass : ICscValidationTableColumns, CscValidationTableColumns {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In] CscValidationTableColumn pNewTableColumn);
        /// <summary>
        /// Removes a column by the same kind of ID that get_ItemByID looks up, not by position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void RemoveByID([In] int GCID);
        /// <summary>
        /// Returns the column for the given ID as a COM interface pointer.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationTableColumn get_ItemByID([In] int ID);
    }
}
