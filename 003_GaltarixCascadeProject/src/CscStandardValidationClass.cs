/*
 * Wraps a second creatable native validator that has the same three checks at the same DispIds as
 * the script validator, each forwarded by COM interop to the native object. Unlike that class, it
 * names no source interface, so it offers no events for managed code to handle.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("D5ED3A74-D7AE-41E9-8D02-B3FC61DD61FC"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public partial class CscStandardValidationClass : ICscStandardValidation, CscStandardValidation
    {
        /// <summary>
        /// The check result comes back as the bool, and the message comes back in ErrDescription.
        /// Because that parameter is out, any earlier value in the caller's variable is not passed
        /// to the native side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// pValItems and pXDoc cross as COM interface pointers, so the native check works on the
        /// caller's objects through those pointers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy10();
        /// <summary>
        /// Attribute order here differs from the dummy10 line, but attribute order has no effect;
        /// only the DispId values matter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(11)]
        public virtual extern void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(12)]
        public virtual extern void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(13)]
        public virtual extern void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(14)]
        public virtual extern void dummy14();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(15)]
        public virtual extern void dummy15();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(0x10)]
        public virtual extern void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(0x11)]
        public virtual extern void dummy17();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(0x12)]
        public virtual extern void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        public virtual extern void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FRestricted), DispId(20)]
        public virtual extern void dummy20();
    }
}
