/*
 * Wraps the COM recordset so managed code can fetch one row by integer index. RowByIndex is
 * forwarded to the COM object under DispId 3 and returns a CscSQLRow interface.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[Guid("EFA99EBE-8E38-40F6-B62C-0346C60D651E")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class CscSQLRecordsetClass : CscSQLRecordset, ICscSQLRecordset
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscSQLRow RowByIndex([In] int Index);
	}
}
