/*
 * Declares a COM class, identified by its GUID, for a collection of mini viewers. Its extern
 * getters check whether a name is present, return a viewer by name, or return one by index. The
 * COM component carries out each lookup.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("D92E200F-1F88-4F15-930B-9D1A80828FD0"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType((short) 2)]
    public class CscScriptValidationMiniViewersClass : ICscScriptValidationMiniViewers, CscScriptValidationMiniViewers
    {
        /// <summary>
        /// This name parameter is marked In, as in ItemByName. It is marshalled as a BSTR, and a
        /// bool comes back.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the mini viewer as its COM interface. The component handles a name that is not
        /// present.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationMiniViewer get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Positional access with a plain int index, unchecked on the managed side.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
        public virtual extern CscScriptValidationMiniViewer get_ItemByIndex([In] int Index);
    }
}
