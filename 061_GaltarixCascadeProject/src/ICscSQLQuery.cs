/*
 * Declares the COM dual interface for building a SQL query step by step: add select fields, a row
 * limit and where conditions, then call ExecuteQuery to get back a CscSQLRecordset. Field objects
 * cross as interface pointers. Operands and custom where text cross as BSTR strings. Because the
 * interface is ComImport, the methods must keep this declaration order to match the COM vtable.
 * They must also keep their DispIds so late-bound callers still reach them.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[Guid("DFA5BD3E-AF50-43B1-B1EB-49E3C35BB949")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible)]
	public partial interface ICscSQLQuery
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void AddSelectField([In] [MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AddSelectTop([In] int NrRecords);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		void AddSelectTopField([In] int NrRecords, [In] [MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		void AddWhereField([In] [MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField, [In] CscOperatorType comparisonOperator, [In] [MarshalAs(UnmanagedType.BStr)] string Operand);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		void AddSelectCountField([In] [MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(8)]
		void AddSelectDistinctField([In] [MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(9)]
		void SetCustomWhere([In] [MarshalAs(UnmanagedType.BStr)] string CustomWhere);

		/// <summary>
		/// None of these methods use PreserveSig, so a failing HRESULT from the COM side surfaces
		/// here as an exception rather than a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscSQLRecordset ExecuteQuery();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(11)]
		void AddWhereFieldWithOr([In] [MarshalAs(UnmanagedType.Interface)] CscSQLTableField pSQLTableField, [In] CscOperatorType comparisonOperator, [In] [MarshalAs(UnmanagedType.BStr)] string Operand);
	}
}
