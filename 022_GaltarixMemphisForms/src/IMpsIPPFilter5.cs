/*
 * Declares a dual COM interface that extends IMpsFormPreprocessingMethod and is reached through
 * the Guid below. Its members are laid out in declaration order: the run of hidden dummy6 to
 * dummy20 slots comes first, then GetControlInfo. GetControlInfo is the member callers use, and it
 * fills two string out parameters from the native object.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Forms
{
    [ComImport]
    [Guid("CAF45DF2-0BE1-4D67-914A-577A26BEBBD3")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsIPPFilter5 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// These fifteen hidden entries exist only to take vtable positions. The runtime lays out a
        /// ComImport interface from its own declared members, so their count and order decide where
        /// GetControlInfo sits.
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
        /// Callers must receive both out strings. BStr marshalling makes the runtime take the
        /// native strings and hand back managed copies, and DispId 200 routes late-bound calls to
        /// this method.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
