/*
 * Exposes a native COM validation rule as a .NET class. Creating it with new activates the object
 * registered under the Guid, and the runtime forwards every extern InternalCall member to that
 * object through the interfaces the class lists. The rule is edited through two sets of members,
 * validation method names and dependent field names, each changed by name or by index. It also has
 * per-index true/false flags for table sum fields and table columns.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 2 is the FCanCreate flag. ClassInterfaceType.None means no class interface is
    /// generated, so callers reach members only through the implemented interfaces. Because of
    /// ComImport, every member must stay extern with no body, or the class will not compile.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("C17DFD35-D805-44d2-A5DB-322194D63691"), ComImport]
    public class CscValidationRuleClass : ICscValidationRule, CscValidationRule
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void AddValidationMethodName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddDependentFieldName([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// FieldIndex and NewName are marked In, so they are marshalled only toward the native
        /// side, and the string goes across as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        public virtual extern void ChangeDependentField([In] int FieldIndex, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern void MoveDependentField(int OldIndex, int NewIndex);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern void MoveValidationMethod(int OldIndex, int NewIndex);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern void RemoveDependentField(int Index);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveDependentFieldByName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveValidationMethod(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern void RemoveValidationMethodByName([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12)]
        public virtual extern bool UsesField([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool UsesValidationMethod([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool UsesTableColumn([In, MarshalAs(UnmanagedType.BStr)] string ColumnName);

        /// <summary>
        /// Indexed property accessors appear here as plain get_ and set_ methods that take the
        /// index as their first argument.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_DependentFieldName(int Index);
        /// <summary>
        /// The getter and setter for IsTableSumField share DispId 0x17, and those for IsTableColumn
        /// share 0x1a. IDispatch pairs a property's get and put this way, so the two numbers in
        /// each pair must stay equal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern bool get_IsTableSumField([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        public virtual extern bool get_IsTableColumn(int Index);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern void set_IsTableSumField([In] int Index, [In] bool pVal);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
        public virtual extern void set_IsTableColumn(int Index, [In] bool pVal);
    }
}
