/*
 * Lets managed code call a native COM object that implements this Guid, as a dual interface
 * derived from IMpsFormPreprocessingMethod. Slot order follows declaration order, so the hidden
 * dummy6 to dummy20 entries push GetControlInfo to the slot after them. That method is the single
 * point where the object reports back, returning two strings as out parameters.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Forms
{
    [ComImport]
    [Guid("9F266FFE-0EC2-4E97-950D-A85165647A56")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsIPPFilter6 : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// The FHidden flag keeps these entries out of type browsers but leaves their vtable slots
        /// in place. Dropping or reordering any of them would change which native function
        /// GetControlInfo reaches.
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
        /// The method returns its two values only through out parameters, each marshalled from a
        /// BSTR. Late-bound callers reach it through DispId 200, independent of its vtable
        /// position.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
}
