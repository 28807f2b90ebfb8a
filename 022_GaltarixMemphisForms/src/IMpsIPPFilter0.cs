/*
 * Declares a dual COM interface that managed code gets by casting a COM object's wrapper to it.
 * The cast runs QueryInterface with the IID in the Guid attribute. Its members can be called
 * through the vtable or through IDispatch by DispId. Fifteen hidden members come first, and
 * GetControlInfo follows them.
 */
namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("E1CFB633-8778-450D-9189-8CD5EC654EF7"), TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IMpsIPPFilter0 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// Declaration order fixes the vtable slots for early-bound calls. Removing or reordering
        /// these hidden members would move GetControlInfo to a slot the COM object does not expect.
        /// </summary>
        [DispId(6), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy6();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy8();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(9)]
        void dummy9();
        [DispId(10), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy10();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy12();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy14();
        [DispId(15), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void dummy15();
        /// <summary>
        /// The hex DispIds 0x10 to 0x13 are 16 to 19, so the run from 6 to 20 has no gaps.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy17();
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy19();
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy20();
        /// <summary>
        /// The marshaller copies both BSTR outputs into managed strings. DispId 200 is the id a
        /// late-bound caller passes to IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr), Out] out string pDllname, [Out, MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
