/*
 * Declares a COM-imported date validation class that is activated from the GUID above. Every
 * member is marked runtime-implemented, so calls cross into the COM object rather than running
 * managed code. Validation comes in three scopes: one validation item, a set of items with a
 * document, or a set of items with a folder. Each returns a bool and an error text.
 * SetReferenceDate supplies a day, month and year, and the hidden Clone, Copy and Equals members
 * deal in ICscValidationMethod rather than this class.
 */
using System;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[Guid("16d3d18e-02bb-40ee-a71a-24b53d213371")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class CscDateValidationClass : ICscDateValidation, CscDateValidation
	{
		/// <summary>
		/// InternalCall with MethodCodeType.Runtime tells the runtime that it supplies the body.
		/// pValItem is passed in only, and the error text comes back as a BSTR converted to a
		/// managed string.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool ValidateSingleField([MarshalAs(UnmanagedType.Interface)][In] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		/// <summary>
		/// pXDoc travels in beside the item collection, and both are [In] interface pointers. Only
		/// ErrDescription and the bool return carry results back.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool ValidateMultipleFields([MarshalAs(UnmanagedType.Interface)][In] CscXDocValidationItems pValItems, [MarshalAs(UnmanagedType.Interface)][In] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
		/// <summary>
		/// The folder counterpart of ValidateMultipleFields takes the same items and error text,
		/// with a CscXFolder in place of the document.
		/// </summary>
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool ValidateMultipleFolderFields([MarshalAs(UnmanagedType.Interface)][In] CscXDocValidationItems pValItems, [MarshalAs(UnmanagedType.Interface)][In] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

		/// <summary>
		/// The hidden entries dummy10 through dummy20 occupy dispatch IDs 10 to 20, between the
		/// validation members and the clone group.
		/// </summary>
		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy10();

		[DispId(11)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy11();

		[DispId(12)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy12();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(13)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy13();

		[DispId(14)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy14();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(15)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy15();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(16)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy16();

		[DispId(17)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy17();

		[DispId(18)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy18();

		[DispId(19)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy19();

		[DispId(20)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void dummy20();
		/// <summary>
		/// The copy comes back typed as ICscValidationMethod, so reaching SetReferenceDate on it
		/// needs a cast.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(997)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern ICscValidationMethod Clone();
		[DispId(998)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Copy([MarshalAs(UnmanagedType.Interface)][In] ICscValidationMethod pOther);

		/// <summary>
		/// As in the formatter class, this overloads object.Equals and is chosen only when the
		/// argument's static type is ICscValidationMethod.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(999)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool Equals([MarshalAs(UnmanagedType.Interface)][In] ICscValidationMethod pOther);
		/// <summary>
		/// The three ints are positional in day, month, year order. Passing a month in the day slot
		/// still compiles, and nothing on the managed side checks their ranges.
		/// </summary>
		[DispId(27)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void SetReferenceDate(int RefDay, int RefMonth, int RefYear);
	}
}
