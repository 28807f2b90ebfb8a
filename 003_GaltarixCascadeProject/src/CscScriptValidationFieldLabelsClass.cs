/*
 * Declares a COM class, identified by its GUID, for a collection of field labels keyed by field
 * name. The extern getters check whether a field name is present, return a label by that name, or
 * return one by position. The COM component does the lookup.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType((short) 2), Guid("858BF708-1111-452D-8901-DCC38A51D87C")]
    public class CscScriptValidationFieldLabelsClass : ICscScriptValidationFieldLabels, CscScriptValidationFieldLabels
    {
        /// <summary>
        /// Indexed property getter. The field name crosses as a BSTR.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string FieldName);
        /// <summary>
        /// The label comes back as its COM interface. The component handles a field name that is
        /// not present.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationFieldLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
        /// <summary>
        /// Positional access. The index is a plain int, and no bounds check runs on the managed
        /// side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationFieldLabel get_ItemByIndex([In] int Index);
    }
}
