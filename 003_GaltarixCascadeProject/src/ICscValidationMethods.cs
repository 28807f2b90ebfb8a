/*
 * Exposes a COM collection of ICscValidationMethod objects that callers reach by integer position
 * or by BSTR name, with add, remove, rename and existence checks. Each member is an InternalCall
 * stub, so the runtime forwards the call to the wrapped COM object and turns a failing HRESULT
 * into an exception. TypeLibType 4288 marks the interface dual, non-extensible and dispatchable,
 * so both the declaration order (vtable slots) and the DispId values are part of the contract.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [TypeLibType(4288)]
    [Guid("E00867DF-6774-4D08-B562-1D55C56CCF0F")]
    public partial interface ICscValidationMethods
    {
        [DispId(2)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        ICscValidationMethod get_ItemByIndex([In] int Index);
        [DispId(3)][return: MarshalAs(UnmanagedType.Interface)][method: MethodImpl(MethodImplOptions.InternalCall)]
        ICscValidationMethod get_ItemByName([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In][MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(5)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByIndex([In] int Index);
        [DispId(6)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByName([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(7)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Rename([In][MarshalAs(UnmanagedType.BStr)] string OldName, [In][MarshalAs(UnmanagedType.BStr)] string NewName);
        [DispId(9)][method: MethodImpl(MethodImplOptions.InternalCall)]
        bool ItemExists([In][MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(10)][return: MarshalAs(UnmanagedType.BStr)][method: MethodImpl(MethodImplOptions.InternalCall)]
        string get_ItemName([In] int Index);
        [DispId(12)][method: MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In][MarshalAs(UnmanagedType.Interface)] ICscValidationMethod pNewValidationMethod);
    }
}
