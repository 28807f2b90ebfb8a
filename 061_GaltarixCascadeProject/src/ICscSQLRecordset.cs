/*
 * Declares the COM recordset interface that ICscSQLQuery.ExecuteQuery returns, giving CscSQLRow
 * objects by integer index. With no InterfaceType attribute, the CLR treats it as dual.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[Guid("7CB43E15-1CD7-47D4-9689-2C58023ECFFC")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible)]
	public partial interface ICscSQLRecordset
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscSQLRow RowByIndex([In] int Index);
	}
}
