/*
 * Lets managed code drive a COM query object. The runtime forwards each extern method, under the
 * DispId shown, to the COM object behind the CscSQLQuery interface. The class declares no fields,
 * so any state kept between calls lives in the COM object. The Add and Set methods pass fields,
 * counts and strings in. ExecuteQuery hands back a CscSQLRecordset.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[Guid("CA14FE9A-EC40-472D-96B9-43C57D7B2EC8")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscSQLQueryClass : CscSQLQuery, ICscSQLQuery
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1)]
		public virtual extern void AddSelectField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		public virtual extern void AddSelectTop([In] int NrRecords);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		public virtual extern void AddSelectTopField([In] int NrRecords, [MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);

		/// <summary>
		/// pVal crosses as the enum's integer value and Operand as a BSTR. No PreserveSig is set,
		/// so a failing HRESULT from the COM side surfaces as an exception rather than a return
		/// code.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(6)]
		public virtual extern void AddWhereField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField, [In] CscOperatorType pVal, [MarshalAs(UnmanagedType.BStr), In] string Operand);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern void AddSelectCountField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(8)]
		public virtual extern void AddSelectDistinctField([MarshalAs(UnmanagedType.Interface), In] CscSQLTableField pSQLTableField);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(9)]
		public virtual extern void SetCustomWhere([MarshalAs(UnmanagedType.BStr), In] string CustomWhere);

		/// <summary>
		/// The result comes back as the CscSQLRecordset interface, which CscSQLRecordsetClass
		/// implements, so rows are then read through RowByIndex.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscSQLRecordset ExecuteQuery();
	}
}
