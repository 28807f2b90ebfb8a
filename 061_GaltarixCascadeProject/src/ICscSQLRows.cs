/*
 * Declares a COM collection of CscSQLRow objects that are read by integer index.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("B6C29CFF-22E4-485B-A991-1F7CA41E97E6")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible)]
	[DefaultMember("ItemByIndex")]
	public partial interface ICscSQLRows
	{
		/// <summary>
		/// DispId 0 makes ItemByIndex the default member, which agrees with DefaultMember, so
		/// late-bound callers can index the object directly.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(0)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscSQLRow ItemByIndex([In] int Index);
	}
}
