/*
 * Exposes the COM collection of validation rules. Callers can look up a rule by position or by
 * name, translate a name to its position through get_ItemIndex, reorder rules with Move, and add,
 * remove or rename them. Rules cross the boundary as CscValidationRule references marshaled as COM
 * interfaces: the runtime wraps the objects it returns and unwraps the ones passed to Add. Because
 * the type is dual and dispatchable, its vtable order and DispIds must stay as declared.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    [ComImport]
    [TypeLibType(4288)]
    [Guid("189751F0-5A2D-4D33-AF2A-33A2C137A524")]
    public partial interface ICscValidationRules
    {
        [DispId(2)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        CscValidationRule get_ItemByIndex([In] int Index);
        [DispId(3)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        CscValidationRule get_ItemByName([In][MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Passes its argument as a VARIANT, so the boxed type the caller supplies decides what the
        /// COM side receives.
        /// </summary>
        [DispId(4)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In][MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(5)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByIndex([In] int Index);
        [DispId(6)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByName([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(7)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Rename([In][MarshalAs(UnmanagedType.BStr)] string OldName, [In][MarshalAs(UnmanagedType.BStr)] string NewName);
        [DispId(8)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Move([In] int OldIndex, [In] int NewIndex);
        [DispId(9)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool ItemExists([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10)][return: MarshalAs(UnmanagedType.BStr)][method: MethodImpl(MethodImplOptions.InternalCall)]
        string get_ItemName([In] int Index);
        [DispId(11)][method: MethodImpl(MethodImplOptions.InternalCall)]
        int get_ItemIndex([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(12)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] CscValidationRule pNewValRule);
    }
}
