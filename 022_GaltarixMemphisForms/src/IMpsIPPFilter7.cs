/*
 * Describes the COM contract for a native preprocessing object so the runtime can create a
 * callable wrapper for it. Because the interface is dual and non-extensible, calls go through a
 * fixed vtable or through IDispatch ids. The fifteen hidden dummy entries take up slots ahead of
 * GetControlInfo, which hands two strings back as out parameters.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Forms
{
    [ComImport]
    [Guid("0CD6E43D-C912-4AE5-B583-E634429CD162")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsIPPFilter7 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// Declaration order here is the vtable order. dummy6 through dummy20 must stay, in
        /// sequence, so the slot reserved for GetControlInfo stays lined up with the native
        /// implementation.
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
        /// Each out parameter is marshalled as a BSTR and arrives as a managed string. DispId 200
        /// is the identifier the IDispatch path uses to find this method.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
