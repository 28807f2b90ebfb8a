/*
 * Declares the COM date validation method for .NET callers, extending ICscValidationMethod. It can
 * check one validation item, several items against a document, or several items against a folder.
 * Each check returns a bool and an out BSTR error description. SetReferenceDate passes a day, a
 * month and a year as three ints. Calls go through the runtime callable wrapper, and declaration
 * order, including the hidden dummy members, fixes each vtable slot.
 */
namespace Galtarix.Cascade.Project
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	
	[ComImport]
	[Guid("16FC33DD-A8BA-45DF-A658-F2B03A50FEF3")]
	[TypeLibType(((short)(4288)))]
	public partial interface ICscDateValidation : ICscValidationMethod
	{
	
		/// <summary>
		/// ErrDescription is an out BSTR, so the caller passes nothing in and receives a string
		/// allocated by the server.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ValidateSingleField([MarshalAs(UnmanagedType.Interface)] [In()] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		/// <summary>
		/// ValidateMultipleFields pairs the items with a CscXDocument, and
		/// ValidateMultipleFolderFields pairs them with a CscXFolder. Their DispIds are 5 and 9, so
		/// no member here uses 6 to 8.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ValidateMultipleFields([MarshalAs(UnmanagedType.Interface)] [In()] CscXDocValidationItems pValItems, [MarshalAs(UnmanagedType.Interface)] [In()] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ValidateMultipleFolderFields([MarshalAs(UnmanagedType.Interface)] [In()] CscXDocValidationItems pValItems, [MarshalAs(UnmanagedType.Interface)] [In()] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		/// <summary>
		/// dummy10 to dummy20 are hidden placeholders that keep SetReferenceDate in its vtable
		/// slot, so none of them can be dropped.
		/// </summary>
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

		/// <summary>
		/// Day, month and year go as three separate ints rather than as a DateTime or a VARIANT
		/// date. Nothing on the managed side checks that the three form a valid date; that check,
		/// if any, happens in the COM object.
		/// </summary>
		[DispId(27)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void SetReferenceDate(int RefDay, int RefMonth, int RefYear);
	}
}
