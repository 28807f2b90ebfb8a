/*
 * Declares a COM-imported class whose members have no managed body. Creating it makes the runtime
 * activate the COM class registered under the GUID above, and each call is forwarded to that
 * object through the interfaces it lists. The formatting entry points take either raw text or a
 * field, folder field, validation item or table cell. The later members manage a list of ambiguous
 * date formats addressed by integer position.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[Guid("cef2e5c4-798c-4952-acae-1109c270e0a5")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class CscDateFormatterClass : ICscDateFormatter, CscDateFormatter
	{
		/// <summary>
		/// Returns a bool and fills both out strings, marshalled as BSTRs, so a caller must declare
		/// both out variables whatever the result.
		/// </summary>
		[DispId(4)]
		public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		[DispId(5)]
		public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		[DispId(6)]
		public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

		[DispId(7)]
		public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
		[DispId(8)]
		public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

		/// <summary>
		/// The hidden members dummy9 through dummy20 hold dispatch IDs 9 to 20, and FHidden keeps
		/// them out of type-library browsing.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(9)]
		public virtual extern void dummy9();

		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy10();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(11)]
		public virtual extern void dummy11();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(12)]
		public virtual extern void dummy12();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(13)]
		public virtual extern void dummy13();

		[DispId(14)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy14();

		[DispId(15)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy15();

		[DispId(16)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy16();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(17)]
		public virtual extern void dummy17();

		[DispId(18)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy18();

		[DispId(19)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy19();

		[DispId(20)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void dummy20();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(997)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ICscFieldFormatter Clone();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(998)]
		public virtual extern void Copy([MarshalAs(UnmanagedType.Interface)][In] ICscFieldFormatter pOther);

		/// <summary>
		/// This overloads object.Equals rather than overriding it, so the COM comparison is reached
		/// only when the argument's static type is ICscFieldFormatter.
		/// </summary>
		[DispId(999)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern bool Equals([MarshalAs(UnmanagedType.Interface)][In] ICscFieldFormatter pOther);

		/// <summary>
		/// Add, Insert, Remove and Move take list positions as plain ints, and nothing on the
		/// managed side checks their bounds.
		/// </summary>
		[DispId(31)]
		public virtual extern void AddAmbiguousDateFormat(CscAmbiguousDateFormats newValue);

		[DispId(32)]
		public virtual extern void InsertAmbiguousDateFormat(CscAmbiguousDateFormats newValue, int Index);

		[DispId(33)]
		public virtual extern void RemoveAmbiguousDateFormat(int Index);

		[DispId(34)]
		public virtual extern void MoveAmbiguousDateFormat(int OldIndex, int NewIndex);

		/// <summary>
		/// Takes the enum value by value and asks the COM object whether that format is in the
		/// list.
		/// </summary>
		[DispId(35)]
		public virtual extern bool AmbiguousDateFormatUsed([In] CscAmbiguousDateFormats Value);
	}
}
