/*
 * Declares a managed wrapper for a COM class found by its Guid. Each method is extern with
 * InternalCall and has no managed body, so the runtime forwards every call to the COM object,
 * matched by its DispId. ClassInterface value 0 means no class interface is generated, so the
 * members are reached through ICscClass and CscClass. Most methods act on a CscXDocument passed as
 * an interface pointer, some with a field index or with a table field index, row and column.
 * Validation-form members take an InstanceID.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, Guid("E8FBEA7C-A426-423B-817B-3E2A9B01C931"), TypeLibType((short) 2), ClassInterface((short) 0)]
	public partial class CscClassClass : ICscClass, CscClass
	{
		/// <summary>
		/// Acts on the whole document; ExtractField below takes the same document plus a
		/// FieldIndex.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Extract([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ExtractField([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int FieldIndex);
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeXDocFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		[DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Locate([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int LocatorIndex);
		[DispId(21), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void MarkPagesForOCR([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		/// <summary>
		/// InstanceID is an Optional object marshaled as a VARIANT, so callers may leave it out.
		/// get_LocalValidationForm and DeleteValidationForm take it the same way.
		/// </summary>
		[DispId(26), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void CreateValidationForm([In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);
		/// <summary>
		/// ValidateAll, Validate and ValidateField all return the bool from the COM call as it is,
		/// with no managed check around it.
		/// </summary>
		[DispId(28), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ValidateAll([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		[DispId(29), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Validate([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		/// <summary>
		/// The WithDescription variants at DispIds 44 and 45 take the same indices plus a
		/// description string marshaled as a BSTR.
		/// </summary>
		[DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ForceFieldToBeValid([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int CurrentFieldIndex);
		/// <summary>
		/// A table cell is addressed by three ints in this order: the table's field index, then
		/// Row, then Column.
		/// </summary>
		[DispId(31), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ForceTableCellToBeValid([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int TableFieldIndex, [In] int Row, [In] int Column);
		[DispId(32), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void FieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int CurrentFieldIndex);
		[DispId(33), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void TableCellConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int TableFieldIndex, [In] int Row, [In] int Column);
		/// <summary>
		/// The result comes back as a COM interface pointer typed as CscValidationForm.
		/// </summary>
		[DispId(34), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscValidationForm get_LocalValidationForm([In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);
		[DispId(35), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void DeleteValidationForm([In] bool Initialized, [In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);
		[DispId(37), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeXDocFieldsPreserve([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		[DispId(41), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitScriptValidationObjects([In, Optional, MarshalAs(UnmanagedType.Struct)] object InstanceID);
		[DispId(44), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ForceFieldToBeValidWithDescription([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int CurrentFieldIndex, [In, MarshalAs(UnmanagedType.BStr)] string ForceValidDescription);
		[DispId(45), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ForceTableCellToBeValidWithDescription([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int TableFieldIndex, [In] int Row, [In] int Column, [In, MarshalAs(UnmanagedType.BStr)] string ForcedValidDescription);
		[DispId(47), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ValidateStructure([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
		[DispId(48), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ValidateField([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);
		/// <summary>
		/// InstanceID here is a plain int, unlike the optional VARIANT taken by the form methods
		/// above.
		/// </summary>
		[DispId(49), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int GetInvisibleFieldCount([In] int InstanceID);
		[DispId(50), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int GetReadonlyFieldCount([In] int InstanceID);
		[DispId(53), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InitializeXDocLocators([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
		[DispId(54), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void FieldVerified([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int FieldIndex);
		[DispId(59), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ActivateVerificationForm();
		[DispId(60), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void CreateVerificationForm();
		/// <summary>
		/// Returns a string marshaled from a BSTR. ImportValidationForm takes a string as newVal
		/// for the same kind of int InstanceID.
		/// </summary>
		[DispId(61), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ExportValidationForm([In] int InstanceID);
		[DispId(62), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ImportValidationForm([In] int InstanceID, [In, MarshalAs(UnmanagedType.BStr)] string newVal);
	}
}
