/*
 * Exposes an ordered COM collection of validation tabs. Tabs can be added, inserted at an integer
 * position, removed by index and moved between positions, so the results of Insert and Move depend
 * on the order that the COM object keeps.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    [ComImport]
    [TypeLibType(4288)]
    [Guid("1DE91414-30AD-4C2C-950E-65679B7FDC5D")]
    public partial interface ICscValidationTabs
    {
        [DispId(1)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscValidationTab pNewTab);
        [DispId(3)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
        [DispId(4)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Move([In] int From, [In] int To);
        [DispId(5)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Insert([In][MarshalAs(UnmanagedType.Interface)] CscValidationTab pTab, [In] int Index);
    }
}
