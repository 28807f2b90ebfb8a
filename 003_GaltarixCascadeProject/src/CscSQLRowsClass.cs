/*
 * Wraps a COM row collection that exposes rows by integer index.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("C9DD276A-85C0-41F5-B683-8C09115941AA")]
	[DefaultMember("ItemByIndex")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscSQLRowsClass : CscSQLRows, ICscSQLRows
	{
		/// <summary>
		/// DispId 0 is the IDispatch default member, matching DefaultMember("ItemByIndex"), so a
		/// late-bound caller writing rows(2) reaches ItemByIndex(2).
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(0)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscSQLRow ItemByIndex([In] int Index);
	}
}
