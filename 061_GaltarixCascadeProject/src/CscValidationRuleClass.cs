/*
 * Wraps an unmanaged COM validation rule that keeps two ordered lists, one of validation method
 * names and one of dependent field names, plus per-field table flags. Entries are added by name
 * and removed, moved or tested by position or by name. Creating the class activates the object by
 * its Guid. ComSourceInterfaces exposes the rule's COM events as .NET events through the events
 * interface.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [ComImport(), TypeLibType((TypeLibTypeFlags.FCanCreate)), ComSourceInterfaces("Galtarix.Cascade.Project._ICscValidationRuleEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("C17DFD35-D805-44D2-A5DB-322194D63691")]
    public partial class CscValidationRuleClass : ICscValidationRule, CscValidationRule, _ICscValidationRuleEvents_Event {
        // Methods
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddValidationMethodName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveValidationMethod(int Index);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveValidationMethodByName([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// OldIndex and NewIndex are positions in the validation method list, the same kind of
        /// index that RemoveValidationMethod takes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern void MoveValidationMethod(int OldIndex, int NewIndex);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool UsesValidationMethod([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Reads a dependent field name by position, the same kind of index that
        /// RemoveDependentField and MoveDependentField take.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_DependentFieldName(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern void AddDependentFieldName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveDependentField(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
        public virtual extern void RemoveDependentFieldByName([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern void MoveDependentField(int OldIndex, int NewIndex);
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool UsesField([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The getter and setter share DispId 0x17 because in COM they are the get and put halves
        /// of one indexed property. Keeping the ids equal keeps late-bound callers working.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern bool get_IsTableSumField([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern void set_IsTableSumField([In] int Index, [In] bool pVal);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        public virtual extern void ChangeDependentField([In] int FieldIndex, [MarshalAs(UnmanagedType.BStr), In] string NewName);
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool UsesTableColumn([MarshalAs(UnmanagedType.BStr), In] string ColumnName);
        /// <summary>
        /// Uses the same shared-DispId pattern as IsTableSumField, here 0x1a, for the table column
        /// flag of a dependent field.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        public virtual extern bool get_IsTableColumn(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        public virtual extern void set_IsTableColumn(int Index, [In]bool pVal);
        /// <summary>
        /// Takes no arguments and acts on the whole dependent field list at once.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1b)]
        public virtual extern void ResetAllDependentFields();
    }
}
