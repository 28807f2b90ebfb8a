/*
 * Binds a creatable COM date formatter class whose methods are extern InternalCall stubs,
 * forwarded by the runtime to the COM object. Each Format method returns a bool and takes either
 * raw text or an object holding a value: a document field, a folder field, a validation item or a
 * table cell. FormatFieldText hands back its formatted text and an error description through out
 * strings. A second group edits an ordered list of CscAmbiguousDateFormats entries by value or by
 * index and tests it with AmbiguousDateFormatUsed.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("CEF2E5C4-798C-4952-ACAE-1109C270E0A5"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscDateFormatterClass : ICscDateFormatter, CscDateFormatter
	{
		// Methods
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
		/// <summary>
		/// The field, folder field, validation item and table cell forms take the object itself, so
		/// any result goes into that object, and only the bool comes back to the caller.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);
		/// <summary>
		/// dummy9 through dummy20 are hidden by TypeLibFunc 0x40, the FHidden flag, and between
		/// them they take up dispatch ids 9 to 20.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40)]
		public virtual extern void dummy9();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc(0x40)]
		public virtual extern void dummy10();
		[DispId(11), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy11();
		[DispId(12), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy12();
		[TypeLibFunc(0x40), DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy13();
		[TypeLibFunc(0x40), DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy14();
		[DispId(15), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40)]
		public virtual extern void dummy15();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x10), TypeLibFunc(0x40)]
		public virtual extern void dummy16();
		[DispId(0x11), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy17();
		[DispId(0x12), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy18();
		[MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40), DispId(0x13)]
		public virtual extern void dummy19();
		[TypeLibFunc(0x40), DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void dummy20();
		/// <summary>
		/// Index in InsertAmbiguousDateFormat, RemoveAmbiguousDateFormat and
		/// MoveAmbiguousDateFormat refers to positions in this same list, while
		/// AddAmbiguousDateFormat takes only the value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x1f)]
		public virtual extern void AddAmbiguousDateFormat(CscAmbiguousDateFormats NewValue);
		[DispId(0x20), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void InsertAmbiguousDateFormat(CscAmbiguousDateFormats NewValue, int Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x21)]
		public virtual extern void RemoveAmbiguousDateFormat(int Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x22)]
		public virtual extern void MoveAmbiguousDateFormat(int OldIndex, int NewIndex);
		/// <summary>
		/// Takes a value, not an index, so callers can test whether a format is in the list without
		/// knowing its position.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x23)]
		public virtual extern bool AmbiguousDateFormatUsed([In] CscAmbiguousDateFormats Value);
	}

}
