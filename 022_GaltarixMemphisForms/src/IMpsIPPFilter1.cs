/*
 * Declares another dual COM interface with its own IID. It has the same layout: fifteen hidden
 * members with DispIds 6 through 20, followed by GetControlInfo, which returns two strings through
 * out parameters. If the COM object does not implement this IID, the cast from the wrapper fails
 * with InvalidCastException.
 */
namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)), Guid("09EB1FA1-49C1-4C3D-9997-C8C52C1E136A"), ComImport]
    public interface IMpsIPPFilter1 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// These hidden members are kept out of type browsers by FHidden. They still take vtable
        /// slots in the order declared, and GetControlInfo comes after them.
        /// </summary>
        [DispId(6), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy6();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        void dummy7();
        [DispId(8), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy8();
        [DispId(9), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy9();
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy12();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy13();
        [DispId(14), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy14();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        void dummy15();
        /// <summary>
        /// 0x10 is 16, which matches the number in dummy16.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x10)]
        void dummy16();
        [DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy17();
        [DispId(0x12), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(0x13)]
        void dummy19();
        [DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy20();
        /// <summary>
        /// Both out strings arrive as BSTRs and become managed strings. Late-bound callers reach
        /// this method as DispId 200.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(200)]
        void GetControlInfo([Out, MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr), Out] out string pClassname);
    }
}
