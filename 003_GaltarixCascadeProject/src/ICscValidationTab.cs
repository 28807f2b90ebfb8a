/*
 * Exposes a COM validation tab whose Clear call the runtime forwards to the wrapped object.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [Guid("F361729F-D899-4D3B-8DB9-F8777AF87C2B")]
    [TypeLibType(4288)]
    public partial interface ICscValidationTab
    {
        [DispId(7)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
    }
}
