/*
 * Exposes a COM collection of validation tables. Tables are added as CscValidationTable references
 * and removed by integer index. Lookup works three ways: by tab index, by field name, or as an
 * existence test on a name, whose VARIANT_BOOL result the runtime converts to bool.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    [ComImport]
    [TypeLibType(4288)]
    [Guid("6C542932-B86D-424F-A523-5CF6459F2448")]
    public partial interface ICscValidationTables
    {
        [DispId(1)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscValidationTable pNewTable);
        [DispId(3)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
        [DispId(4)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        CscValidationTable get_ItemByTabIndex([In] int Index);
        [DispId(5)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool get_Exists([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(6)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        CscValidationTable get_ItemByFieldName([In][MarshalAs(UnmanagedType.BStr)] string FieldName);
    }
}
