/*
 * Declares a creatable COM coclass for one OMR field that reports a border zone and an inner zone
 * through out parameters and accepts a marked zone.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("FDB86C1A-6011-4C74-83E3-0856A13B6E1E"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscOMRFieldClass : ICscOMRField, CscOMRField
    {
        /// <summary>
        /// Zones here are four edges, Left, Top, Right and Bottom, not the Left, Top, Width, Height
        /// used by the detection classes. Out parameters need no value before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void GetBorderZone(out int pLeft, out int pTop, out int pRight, out int pBottom);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern void GetInnerZone(out int pLeft, out int pTop, out int pRight, out int pBottom);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void SetMarkedZone([In] int Left, [In] int Top, [In] int Right, [In] int Bottom);
    }
}
