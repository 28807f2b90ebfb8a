/*
 * Exposes one validation rule over COM as two ordered lists addressed by integer index: the
 * validation method names it uses and the dependent field names it reads. Entries can be added by
 * name, removed by index or by name, moved between positions and tested for use. Two index-keyed
 * boolean flags, IsTableSumField and IsTableColumn, are read and written through get_/set_ pairs.
 * The runtime forwards every call to the COM object and raises an exception for any failing
 * HRESULT.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [Guid("5D74D8FD-BE86-4678-A253-937C7ABFA7A0")]
    [TypeLibType(4288)]
    public partial interface ICscValidationRule
    {
        [DispId(7)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void AddValidationMethodName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(8)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveValidationMethod(int Index);
        [DispId(9)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveValidationMethodByName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void MoveValidationMethod(int OldIndex, int NewIndex);
        [DispId(11)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool UsesValidationMethod([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(13)][return: MarshalAs(UnmanagedType.BStr)][method: MethodImpl(MethodImplOptions.InternalCall)]
        string get_DependentFieldName(int Index);
        [DispId(14)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void AddDependentFieldName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(15)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveDependentField(int Index);
        [DispId(16)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveDependentFieldByName([MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(17)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void MoveDependentField(int OldIndex, int NewIndex);
        [DispId(18)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool UsesField([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The getter and the setter below share DispId 23 because COM automation publishes an
        /// indexed property's get and put under one dispatch id. Declaring them as two plain
        /// methods lets C# callers pass the index directly.
        /// </summary>
        [DispId(23)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool get_IsTableSumField([In] int Index);
        [DispId(23)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void set_IsTableSumField([In] int Index, [In] bool pVal);
        [DispId(24)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void ChangeDependentField([In] int FieldIndex, [In][MarshalAs(UnmanagedType.BStr)] string NewName);
        [DispId(25)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool UsesTableColumn([In][MarshalAs(UnmanagedType.BStr)] string ColumnName);
        /// <summary>
        /// DispId 26 is shared in the same way by this indexed get and the set that follows.
        /// </summary>
        [DispId(26)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool get_IsTableColumn(int Index);
        [DispId(26)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void set_IsTableColumn(int Index, [In] bool pVal);
    }
}
