/*
 * Wraps the COM class whose CLSID is the Guid attribute value, which the type library flags as
 * creatable. Using new makes the runtime create that COM object. Each extern member is then a
 * runtime stub that forwards the call to it. Since ClassInterface(None) suppresses a class
 * interface, callers should reach the members through IMpsIPPFilter6 or MpsIPPFilter6. Dispatch
 * identifiers run from 6 to 20 for hidden members and jump to 200 for GetControlInfo.
 */
namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("B388E4F6-8D5E-42A3-B980-D030CBB74B36")]
    public partial class MpsIPPFilter6Class : IMpsIPPFilter6, MpsIPPFilter6
    {
        /// <summary>
        /// No managed body exists, because the runtime supplies one given the InternalCall and
        /// Runtime flags. The method is hidden, takes no arguments and is bound to dispatch
        /// identifier 6.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void dummy6();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern void dummy8();
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy9();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void dummy10();
        [DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(12)]
        public virtual extern void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy13();
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy14();
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy15();
        /// <summary>
        /// Written in hex as 0x10, this identifier is 16, so the numbering continues without a gap
        /// after dummy15.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy16();
        [DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        public virtual extern void dummy18();
        [DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void dummy19();
        /// <summary>
        /// Identifier 20 closes the hidden block. Together with the 15 methods from 6 upward, it
        /// leaves 200 as the next identifier used.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy20();
        /// <summary>
        /// The two out parameters come back from COM as BSTRs and are converted to managed strings.
        /// A failing HRESULT is thrown as an exception, since PreserveSig is not applied.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(200)]
        public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
