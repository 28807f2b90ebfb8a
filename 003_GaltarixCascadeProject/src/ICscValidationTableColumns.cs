/*
 * Exposes a COM collection of validation table columns that is keyed by an integer ID rather than
 * by position. Columns are added as CscValidationTableColumn references, fetched with get_ItemByID
 * and removed with RemoveByID.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    [ComImport]
    [TypeLibType(4288)]
    [Guid("DEA99E18-BA17-44E8-B2E2-08EAD025FF05")]
    public partial interface ICscValidationTableColumns
    {
        [DispId(1)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscValidationTableColumn pNewTableColumn);
        [DispId(3)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByID([In] int GCID);
        [DispId(4)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        CscValidationTableColumn get_ItemByID([In] int ID);
    }
}
