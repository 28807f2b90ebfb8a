/*
 * Declares a COM interface for calling a native form-preprocessing object, either through its
 * vtable or late-bound through IDispatch. The Guid and the dual, non-extensible type flags
 * identify the interface to COM. Fifteen hidden members fill vtable slots in declaration order, so
 * GetControlInfo, declared after them, lands on its expected slot and returns two BSTR strings
 * through out parameters.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Forms
{
    [ComImport]
    [Guid("93D86071-B942-4E4C-8080-04A13A111461")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsIPPFilter4 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// For a ComImport interface the runtime builds slots only from members declared here, in
        /// this order, so adding, removing or reordering any of dummy6 through dummy20 moves
        /// GetControlInfo onto a different native slot.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(6)]
        new void dummy6();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(7)]
        new void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(8)]
        new void dummy8();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(9)]
        new void dummy9();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(10)]
        new void dummy10();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(11)]
        new void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        new void dummy12();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(13)]
        new void dummy13();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(14)]
        new void dummy14();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(15)]
        new void dummy15();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(16)]
        new void dummy16();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(17)]
        new void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(18)]
        new void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(19)]
        new void dummy19();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(20)]
        new void dummy20();
        /// <summary>
        /// The marshaller converts each returned BSTR into a managed string. DispId 200 is the id
        /// used when the call goes through IDispatch rather than the vtable.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
