/*
 * Imports a COM class whose extern methods forward each call to the native object, fetching cells
 * by name or by index. DefaultMember together with DispId 0 makes ItemByName the default member
 * for late-bound callers.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("49df7a80-21c9-4dd4-87ae-610ec31a63ca"), DefaultMember("ItemByName"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscSQLCellsClass : ICscSQLCells, CscSQLCells
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLCell ItemByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLCell ItemByIndex([In] int Index);
    }
}
