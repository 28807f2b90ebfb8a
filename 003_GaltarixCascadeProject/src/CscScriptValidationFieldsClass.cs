/*
 * Declares a COM class, identified by its GUID, for a collection of validation fields. It can test
 * whether a name exists, return a field by name, or return one by index. The COM component
 * performs each of these lookups.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType((short) 2), Guid("2114A8C3-CE46-4AE1-A4B3-44E297786795")]
    public class CscScriptValidationFieldsClass : ICscScriptValidationFields, CscScriptValidationFields
    {
        /// <summary>
        /// Getter of an indexed bool property. The name is marshalled as a BSTR.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the matching field as its COM interface. The component handles a missing name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationField get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// No managed code checks the index, so an out-of-range value reaches the component
        /// unchanged.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern CscScriptValidationField get_ItemByIndex([In] int Index);
    }
}
