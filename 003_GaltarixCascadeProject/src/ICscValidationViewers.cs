/*
 * Exposes a COM collection of validation viewers. Add takes CscValidationViewer references, Remove
 * takes an integer index, and get_Exists reports whether a viewer with the given name is present.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    [ComImport]
    [Guid("4D7D0746-6049-4F45-8923-8B119CE40FFE")]
    [TypeLibType(4288)]
    public partial interface ICscValidationViewers
    {
        [DispId(1)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscValidationViewer pNewViewer);
        [DispId(3)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
        [DispId(4)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool get_Exists([In][MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
