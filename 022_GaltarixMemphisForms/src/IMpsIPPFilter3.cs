namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("78E410CC-BF89-4875-888D-140182850945"), TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)), ComImport]
    public interface IMpsIPPFilter3 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// Because vtable slots follow declaration order, these members have to stay in place ahead
        /// of GetControlInfo.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(6)]
        void dummy6();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(7)]
        void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy8();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(9)]
        void dummy9();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(10)]
        void dummy10();
        [DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        void dummy12();
        [DispId(13), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(14)]
        void dummy14();
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy15();
        /// <summary>
        /// 0x10 through 0x13 are the decimal ids 16 through 19, which match the member names.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy16();
        [DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(0x13)]
        void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(20)]
        void dummy20();
        /// <summary>
        /// Late binding uses DispId 200. On return, both BSTR out values are copied into managed
        /// strings.
        /// </summary>
        [DispId(200), MethodImpl(MethodImplOptions.InternalCall)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr), Out] out string pDllname, [Out, MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
