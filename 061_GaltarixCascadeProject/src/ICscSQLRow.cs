/*
 * Declares the COM row interface that hands out CscSQLCell objects either by column name, passed
 * as a BSTR, or by integer index, so a row fetched from a CscSQLRecordset or CscSQLRows can be
 * read either way.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[Guid("73EB55EA-4B45-46CB-B394-8D3AB9F2F521")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public partial interface ICscSQLRow
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscSQLCell CellByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscSQLCell CellByIndex([In] int Index);
	}
}
