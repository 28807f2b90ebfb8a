/*
 * Declares a COM dual interface with a single read-write string property, RepType, which crosses
 * as a BSTR in both directions through InternalCall accessors.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace Galtarix.Memphis.Forms
{
    /// <summary>
    /// Unlike the other interfaces, this one lacks FNonExtensible, so late-bound callers are not
    /// told that its member set is fixed.
    /// </summary>
    [ComImport]
    [Guid("5073710B-4552-45C2-9C40-4C8B819405B1")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface ICscRepresentation
    {
        [DispId(1)]
        string RepType
        {
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set; }

    }
}
