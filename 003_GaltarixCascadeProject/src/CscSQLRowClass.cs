/*
 * Wraps a COM row so a CscSQLCell can be reached either by column name or by integer position,
 * each call forwarded to the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("8A3B1CA3-A43A-43B6-BDF8-676DF5DE4A42")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscSQLRowClass : CscSQLRow, ICscSQLRow
	{
		/// <summary>
		/// Name is marshaled as a BSTR. CellByIndex below reaches the same CscSQLCell type by
		/// position instead.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscSQLCell CellByName([MarshalAs(UnmanagedType.BStr), In] string Name);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscSQLCell CellByIndex([In] int Index);
	}
}
