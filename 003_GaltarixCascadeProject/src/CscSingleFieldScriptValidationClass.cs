/*
 * Gives managed code a creatable handle on a native COM validation object. ComImport with the Guid
 * makes new create the registered coclass, and the runtime's interop layer forwards each extern
 * method here to that object instead of running managed code. The three checks take one validation
 * item, a set of items with a document, or a set of items with a folder, and each returns a bool
 * plus an error description. ComSourceInterfaces ties the class to its events interface, which is
 * how managed handlers attach to events the object raises.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("Galtarix.Cascade.Project._ICscSingleFieldScriptValidationEvents\0\0"), Guid("10365A8B-81C5-4BFF-AE92-07853AA3042D"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSingleFieldScriptValidationClass : ICscSingleFieldScriptValidation, CscSingleFieldScriptValidation, _ICscSingleFieldScriptValidationEvents_Event
    {
        /// <summary>
        /// ErrDescription is an out BSTR: the native side allocates it, and the marshaler copies it
        /// into a managed string and frees it. DispId 4 must match the type library, since
        /// late-bound callers dispatch by number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// The DispIds jump from 5 to 9. They come from the type library, so renumbering to close
        /// the gap would break dispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy14();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy15();
        /// <summary>
        /// 0x10 through 0x13 are 16 through 19, so the eleven restricted entries run from 10 to 20
        /// without a break. FRestricted hides them from scripting clients.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy17();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy20();
    }
}
