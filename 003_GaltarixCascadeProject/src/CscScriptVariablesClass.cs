/*
 * Declares a COM class, identified by its GUID, for a keyed collection of string variables. The
 * collection lives in the COM component, so every call reads or changes state shared by all
 * holders of the same object. Callers add, set, delete or clear entries, look them up by key or by
 * position, rename one by position, and reload the collection. Whatever is read after Reload,
 * Clear or Delete reflects the component's updated contents.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("54C68D66-83FF-43D2-AAC3-62441B75A191"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None)]
    public partial class CscScriptVariablesClass : ICscScriptVariables, CscScriptVariables
    {
        /// <summary>
        /// Key and value both cross as BSTRs. How a duplicate key is handled is the component's
        /// behaviour.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);
        /// <summary>
        /// Indexed bool getter. It lets a caller test for a key before an operation that needs the
        /// key to exist.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
        public virtual extern bool get_ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Key);
        /// <summary>
        /// Removes the entry by key. After this, a lookup of that key or by any index sees the
        /// changed collection.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Delete([In, MarshalAs(UnmanagedType.BStr)] string Key);
        /// <summary>
        /// Returns the variable for the key as its COM interface. The component handles a missing
        /// key.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern CscScriptVariable get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Key);
        /// <summary>
        /// Positional access. Deletes, Clear and Reload can change which entry an index refers to.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)]
        public virtual extern CscScriptVariable get_ItemByIndex([In] int Index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        /// <summary>
        /// Takes the same key and value as Add but has a separate dispatch ID. How the two differ
        /// is defined by the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void Set([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Value);
        /// <summary>
        /// Picks the entry by index rather than by key, so the index must be read from the current
        /// collection state.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Rename([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// Has the component reload the collection. Variable objects fetched earlier may then no
        /// longer match its contents.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Reload();
    }
}
