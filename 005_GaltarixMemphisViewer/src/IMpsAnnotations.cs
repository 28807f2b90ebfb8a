/*
 * Declares the early-bound COM interface for an annotation collection, so managed calls go
 * straight to the native object through its vtable. Because the interface is dual, its slots
 * follow those of IUnknown and IDispatch in declaration order. Members must not be reordered or
 * inserted, since early-bound calls find methods by slot. The DispIds matter only to late-bound
 * callers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Viewer
{
	[ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("93D3C166-7579-480A-9201-7020DAB858B8")]
	public partial interface IMpsAnnotations
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
		void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
		void Remove([In] int Index);
		/// <summary>
		/// All three strings are marshalled as BSTRs for the call. The returned interface pointer
		/// is wrapped as an MpsAnnotation, which callers can use for further calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		MpsAnnotation Add([In] int Left, [In] int Top, [In, MarshalAs(UnmanagedType.BStr)] string newVal, [In, MarshalAs(UnmanagedType.BStr)] string newAuthor, [In, MarshalAs(UnmanagedType.BStr)] string newTimeStamp);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
		void SelectAnnotation([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
		void DeselectAnnotations();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
		void LockAllAnnotations();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
		void UnlockAllAnnotations();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
		void ShowAllAnnotations();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
		void HideAllAnnotations();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
		void DeleteSelectedAnnotation();
		/// <summary>
		/// SpecialName with a get_ prefix and an argument makes this an indexed property getter:
		/// SelIndex goes in, and the int comes back as the COM return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15), SpecialName]
		int get_SelectedIndex([In] int SelIndex);
	}
}
