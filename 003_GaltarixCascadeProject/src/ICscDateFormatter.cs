/*
 * Declares the COM date formatter for .NET callers. It extends ICscFieldFormatter and adds calls
 * that format raw text, a document field, a folder field, a validation item or a table cell, each
 * reporting its outcome as a bool. It also keeps an ordered list of CscAmbiguousDateFormats
 * values, edited by index through the add, insert, remove and move calls and queried with
 * AmbiguousDateFormatUsed. Every method is InternalCall, so the CLR routes it to the COM object.
 * The hidden dummy members fill DispIds 9 to 20 so that each later member keeps its vtable slot.
 */
namespace Galtarix.Cascade.Project
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	
	[ComImport]
	[Guid("08D5DE5F-9628-43F6-8430-86C0C60BBF2A")]
	[TypeLibType(((short)(4288)))]
	public partial interface ICscDateFormatter : ICscFieldFormatter
	{
	
		/// <summary>
		/// FieldText goes in as a BSTR, and FormattedText and ErrDescription come back as out
		/// BSTRs. The bool return reports the outcome of the call.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		/// <summary>
		/// Unlike FormatFieldText, the object-based calls from here to FormatTableCell take their
		/// target as an interface pointer and return only a bool, with no error-text out parameter.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

		[DispId(8)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

		/// <summary>
		/// dummy9 to dummy20 are flagged hidden through TypeLibFunc 64, and each one occupies a
		/// vtable slot. Removing any of them would shift AddAmbiguousDateFormat and every member
		/// after it onto the wrong slot.
		/// </summary>
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy9();

		[DispId(10)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy10();

		[DispId(11)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy11();

		[DispId(12)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy12();

		[DispId(13)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy13();

		[DispId(14)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy14();

		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy15();

		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy16();

		[DispId(17)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy17();

		[DispId(18)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy18();

		[DispId(19)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy19();

		[DispId(20)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void dummy20();

		[DispId(31)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddAmbiguousDateFormat(CscAmbiguousDateFormats NewValue);

		/// <summary>
		/// InsertAmbiguousDateFormat takes a position Index, RemoveAmbiguousDateFormat takes a
		/// single Index, and MoveAmbiguousDateFormat takes an OldIndex and a NewIndex. All of them
		/// act on the same list that AddAmbiguousDateFormat adds to.
		/// </summary>
		[DispId(32)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InsertAmbiguousDateFormat(CscAmbiguousDateFormats NewValue, int Index);

		[DispId(33)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void RemoveAmbiguousDateFormat(int Index);

		[DispId(34)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void MoveAmbiguousDateFormat(int OldIndex, int NewIndex);

		/// <summary>
		/// Value is an input only, and the answer comes back as a VARIANT_BOOL under default bool
		/// marshalling.
		/// </summary>
		[DispId(35)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool AmbiguousDateFormatUsed([In()] CscAmbiguousDateFormats Value);
	}
}
