/*
 * Wraps the native collection of validation rules through COM interop, with each extern member
 * forwarded by the runtime to the object behind the Guid. Rules are added as interface pointers.
 * They can be fetched, removed or renamed by name, and fetched, removed or moved by index.
 * get_ItemIndex and get_ItemName convert between the two keys.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("A4C629A0-E3CA-4cd5-BC74-B4DFC7E33B8B"), ComImport]
    public class CscValidationRulesClass : ICscValidationRules, CscValidationRules
    {
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationRule pNewValRule);
        /// <summary>
        /// Index is marshalled as a VARIANT (UnmanagedType.Struct on an object), so the native side
        /// receives whatever type the caller boxes. RemoveByIndex and RemoveByName, by contrast,
        /// fix the key to an int or a string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Rules come back as runtime callable wrappers around the native interface pointers, typed
        /// as CscValidationRule.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationRule get_ItemByIndex([In] int Index);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscValidationRule get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
