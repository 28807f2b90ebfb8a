/*
 * Exposes a COM collection of verification fields. Add takes CscVerificationField references,
 * Remove takes an integer index, and get_Exists tests by name whether a field is present,
 * returning its VARIANT_BOOL result as bool.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [TypeLibType(4288)]
    [Guid("47D686F9-8C2B-4816-BB0B-870133181F26")]
    public partial interface ICscVerificationFields
    {
        [DispId(1)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscVerificationField pNewField);
        [DispId(3)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
        [DispId(4)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool get_Exists([In][MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
