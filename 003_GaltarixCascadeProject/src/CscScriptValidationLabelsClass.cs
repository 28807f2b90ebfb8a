/*
 * Declares a COM class, identified by its GUID, for a collection of labels. It can test whether a
 * name exists, return a label by name, or return one by position. The COM component performs each
 * lookup.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), Guid("877DA57D-724D-48C8-9979-2047C854856C"), ComImport, TypeLibType((short) 2)]
    public class CscScriptValidationLabelsClass : ICscScriptValidationLabels, CscScriptValidationLabels
    {
        /// <summary>
        /// Getter of an indexed bool property. The name crosses as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the label's COM interface. The component handles a missing name.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// No managed bounds check applies to the index before the call.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
        public virtual extern CscScriptValidationLabel get_ItemByIndex([In] int Index);
    }
}
