namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)), Guid("24526C17-60F9-4B5E-8D1C-9924668F8360"), ComImport]
    public interface IMpsIPPFilter2 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// Each hidden member takes one vtable slot. Deleting one would shift every later slot,
        /// GetControlInfo's included.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(6)]
        void dummy6();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy7();
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy8();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        void dummy9();
        [DispId(10), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy11();
        [DispId(12), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy12();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy13();
        [DispId(14), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy14();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy15();
        /// <summary>
        /// Written in hex, 0x10 to 0x13 continue the decimal ids 6 to 15 as 16 to 19.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy16();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(0x12)]
        void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x13), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy19();
        [DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy20();
        /// <summary>
        /// Because the parameters are marked Out, no value is passed in. The marshaller converts
        /// the two returned BSTRs into strings. DispId 200 lies outside the 6 to 20 range.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr), Out] out string pDllname, [MarshalAs(UnmanagedType.BStr), Out] out string pClassname);
    }
}
