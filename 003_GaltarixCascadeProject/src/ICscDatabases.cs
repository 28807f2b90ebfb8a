/*
 * Wraps a COM collection of CscDatabase objects that can be reached by index or by name.
 * get_ItemByIndex, get_ItemByName and get_ItemName are SpecialName property getters, and removal
 * comes in three forms. Every call forwards to the COM object, and declaration order fixes the
 * vtable slots.
 */
namespace Galtarix.Cascade.Project
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	
	[ComImport]
	[Guid("CF154105-EE4A-4FD2-A5DB-E65A28A78C28")]
	[TypeLibType(((short)(4288)))]
	public partial interface ICscDatabases
	{
	
		[DispId(2)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscDatabase get_ItemByIndex([In()] int Index);

		[DispId(3)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscDatabase get_ItemByName([MarshalAs(UnmanagedType.BStr)] [In()] string Name);

		/// <summary>
		/// Index is marshalled as a VARIANT, so this one call accepts whatever key type the server
		/// takes. RemoveByIndex and RemoveByName are the strongly typed forms of the same removal.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Remove([MarshalAs(UnmanagedType.Struct)] [In()] object Index);

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void RemoveByIndex([In()] int Index);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void RemoveByName([MarshalAs(UnmanagedType.BStr)] [In()] string Name);

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Rename([MarshalAs(UnmanagedType.BStr)] [In()] string OldName, [MarshalAs(UnmanagedType.BStr)] [In()] string NewName);

		/// <summary>
		/// Returns a VARIANT_BOOL under default COM bool marshalling. This lets callers test a Name
		/// before calling get_ItemByName, RemoveByName or Rename with it.
		/// </summary>
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ItemExists([MarshalAs(UnmanagedType.BStr)] [In()] string Name);

		[DispId(10)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_ItemName([In()] int Index);

		[DispId(12)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Add([MarshalAs(UnmanagedType.Interface)] [In()] CscDatabase pNewDatabase);
	}
}
