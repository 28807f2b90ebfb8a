/*
 * Declares a COM class, identified by its GUID, for a collection of verification labels. It can
 * test whether a name exists, return a label by name, or return one by index. The COM component
 * does each lookup.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("94B488F0-0246-11DF-8A39-0800200C9A66"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType((short) 2)]
    public class CscScriptVerificationLabelsClass : ICscScriptVerificationLabels, CscScriptVerificationLabels
    {
        /// <summary>
        /// Getter of an indexed bool property. The name is marshalled as a BSTR.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the verification label as its COM interface. The component handles a missing
        /// name.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern CscScriptVerificationLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Positional access with a plain int, and no managed range check before the call.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptVerificationLabel get_ItemByIndex([In] int Index);
    }
}
