/*
 * Wraps a COM formatter object. Each Format method hands one value holder to the COM object and
 * gets a bool back: raw text, a document field, a folder field, a validation item or a table cell.
 * The class holds no managed fields, so formatting state stays in the COM object. It also
 * implements the formatter event interface so managed handlers can attach. DispIds 9 to 20 are
 * taken by hidden methods with no arguments.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// The \0\0 ends the null-separated list of event interface names.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("Galtarix.Cascade.Project._ICscScriptFormatterEvents\0\0")]
	[Guid("09EFAFA2-A3DA-4999-BFD1-A939007B6DCD")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscScriptFormatterClass : CscScriptFormatter, ICscScriptFormatter, _ICscScriptFormatterEvents_Event
	{
		/// <summary>
		/// This is the only Format method working on a plain string. FieldText goes in as a BSTR,
		/// and FormattedText and ErrDescription come back as BSTR out parameters, so callers read
		/// the bool together with those two strings.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		/// <summary>
		/// The field is passed as an interface reference, so any change the COM side makes lands on
		/// the caller's object itself.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(5)]
		public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(6)]
		public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

		/// <summary>
		/// This parameter is typed with the ICscXDocValidationItem interface, so any object
		/// implementing that interface can be passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(8)]
		public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

		/// <summary>
		/// dummy9 through dummy20 take and return nothing and are all marked FHidden, so
		/// type-library browsers omit them. Their DispIds 9 to 20 remain assigned in the dispatch
		/// table.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(9)]
		public virtual extern void dummy9();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy10();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(11)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy11();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(12)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy12();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(13)]
		public virtual extern void dummy13();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(14)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy14();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(15)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy15();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(16)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy16();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(17)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy17();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(18)]
		public virtual extern void dummy18();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(19)]
		public virtual extern void dummy19();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(20)]
		public virtual extern void dummy20();
	}
}
