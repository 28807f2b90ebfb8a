/*
 * Declares a creatable COM coclass that finds line patterns in an image region and intersects
 * lines, with each extern method forwarded by the runtime to the COM object. The class has no
 * managed fields, so patterns that GetLinePattern reads back are held by that object.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("C4D42B6B-41F8-4134-939D-B6F142FCAF13"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public partial class CscLinePatternFinderClass : ICscLinePatternFinder, CscLinePatternFinder
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        public virtual extern void Clear();
        /// <summary>
        /// Type crosses as its int value, so CscPTCross goes as 0x40 and CscPTAll as -1. The region
        /// is given as Left, Top, Width, Height.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void Find(CscLinePatternType Type, [MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLinePatternInfo GetLinePattern(int Index);
        /// <summary>
        /// Both lines go in as CscLineInfo interfaces and the point comes back through out
        /// parameters, so pX and pY need no value before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern void IntersectLines([MarshalAs(UnmanagedType.Interface), In] CscLineInfo pHorLineInfo, [In, MarshalAs(UnmanagedType.Interface)] CscLineInfo pVerLineInfo, out int pX, out int pY);
    }
}
