/*
 * Wraps a COM collection of CscClass objects, with every lookup forwarded to the COM object by
 * DispId. An item can be reached by position, by name or by numeric ID. The ItemName, ItemIndex
 * and ItemID getters convert from one of these keys to another.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, ClassInterface((short) 0), Guid("2AD918B5-CF80-46B8-B009-C94F07FE7D76"), TypeLibType((short) 2)]
	public partial class CscClassesClass : ICscClasses, CscClasses
	{
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscClass get_ItemByIndex(int Index);
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscClass get_ItemByName([MarshalAs(UnmanagedType.BStr)] string ClassName);
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscClass get_ItemByID(int ID);
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_ItemName(int Index);
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int get_ItemIndex([MarshalAs(UnmanagedType.BStr)] string Name);
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int get_ItemID(int Index);
		/// <summary>
		/// ItemNameExists and ItemIDExists return a bool, so a caller can test a key before passing
		/// it to get_ItemByName or get_ItemByID.
		/// </summary>
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ItemNameExists([MarshalAs(UnmanagedType.BStr)] string Name);
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ItemIDExists(int ID);
	}
}
