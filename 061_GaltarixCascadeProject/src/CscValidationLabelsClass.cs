/*
 * Wraps an unmanaged COM label collection. Creating the class activates the COM object by its
 * Guid, and each extern member forwards its call through COM. Strings are marshalled as BSTR and
 * labels as interface pointers.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [Guid("E948D507-36A2-4335-957B-5BCC77BCCF9D"), TypeLibType((TypeLibTypeFlags.FCanCreate)), ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscValidationLabelsClass : ICscValidationLabels, CscValidationLabels {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In] CscValidationLabel pNewLabel);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// The get_ prefix follows the COM property convention: this reads an indexed property by
        /// name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationLabel get_ItemByName([MarshalAs(UnmanagedType.BStr), In] string Name);
    }
}
