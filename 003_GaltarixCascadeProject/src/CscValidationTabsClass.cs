/*
 * Wraps the native collection of validation tabs through COM interop. Tabs are appended with Add,
 * placed at a given index with Insert, reordered with Move from one index to another, and removed
 * by index. Each call is forwarded to the native object, and tabs pass as interface pointers.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("70E06107-5A42-4E02-9493-FD68BF4A89B1"), ComImport]
    public class CscValidationTabsClass : ICscValidationTabs, CscValidationTabs
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationTab pNewTab);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Move([In] int From, [In] int To);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscValidationTab pTab, [In] int Index);
    }
}
