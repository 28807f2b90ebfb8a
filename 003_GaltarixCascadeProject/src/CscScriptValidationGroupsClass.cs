/*
 * Declares a COM class, identified by its GUID, for a collection of groups. The extern getters
 * check for a name, return a group by name, or return one by index. The COM component does each
 * lookup.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), Guid("528CCF4F-4A7F-47C8-9459-29AC56AF5E5B"), ComImport, TypeLibType((short) 2)]
    public class CscScriptValidationGroupsClass : ICscScriptValidationGroups, CscScriptValidationGroups
    {
        /// <summary>
        /// Indexed bool getter, with the name passed as a BSTR.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the group interface for the name. Missing names are handled by the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationGroup get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The index is a plain int, and no managed code checks its range.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationGroup get_ItemByIndex([In] int Index);
    }
}
