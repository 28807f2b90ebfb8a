/*
 * Declares a COM class, identified by its GUID, for a collection of tables. The extern getters
 * test whether a string exists, return a table by name, or return one by index. The COM component
 * does each lookup.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), Guid("C02A4AA2-E730-4A26-83B1-31362AACA55A"), ComImport, TypeLibType((short) 2)]
    public class CscScriptValidationTablesClass : ICscScriptValidationTables, CscScriptValidationTables
    {
        /// <summary>
        /// The existence check takes a parameter called Key, while ItemByName takes Name. Both go
        /// as BSTRs to the component, which decides how they match.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Key);
        /// <summary>
        /// Returns the table's COM interface. The component handles an unmatched name.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        public virtual extern CscScriptValidationTable get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The index is passed unchecked as a plain int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationTable get_ItemByIndex([In] int Index);
    }
}
