/*
 * Gives managed code a typed COM view of a native line-removal preprocessing object, identified by
 * the Guid below and derived from IMpsFormPreprocessingMethod. The runtime places the members in
 * vtable slots in the order written, so the hidden dummy6 to dummy20 entries come first.
 * GetControlInfo follows them and returns two strings through BSTR out parameters.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Forms
{
    [ComImport]
    [Guid("AC34F3C5-5AFD-4E43-8E58-05A4048930DA")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsIPPRemoveLines : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// ComImport layout counts only the members declared in this interface. These hidden
        /// entries therefore hold the positions before GetControlInfo, and changing their number or
        /// order would make calls hit the wrong native slot.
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
        /// The native side supplies both strings as BSTRs, which the marshaller turns into managed
        /// strings. DispId 200 applies when the object is invoked through IDispatch.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
