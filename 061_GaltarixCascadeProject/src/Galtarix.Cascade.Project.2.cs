/*
 * Declares operator, planar-configuration and photometric enumerations, plus managed wrappers for
 * COM coclasses: two field formatters, a property-page container, a multi-field script validation
 * method, and a problem-comment collection with its item class. Each class is marked ComImport
 * with a Guid, so constructing it asks COM to create that coclass. Every extern member has no
 * managed body, and a call is forwarded through the COM interface the class implements. DispId
 * values fix the dispatch numbers that late-bound callers use, so they must match the registered
 * type library. Strings cross the boundary as BSTRs, and out strings are filled by the COM side.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// Comparison operators are numbered 1 to 8. Each kCscOp name below is an alias with the same
	/// underlying value, so CscGreaterThan and kCscOpGreater compare equal, and casting 3 yields
	/// both. Because two names share each value, Enum.ToString may return either name, so code
	/// should not branch on the string form.
	/// </summary>
	public enum CscOperatorType
	{
		CscEqual = 1,
		CscNotEqual = 2,
		CscGreaterThan = 3,
		CscLessThan = 4,
		CscGreaterEqual = 5,
		CscLessEqual = 6,
		/// <summary>
		/// CscLessGreater (7) has no kCscOp alias, so callers that use only the alias names cannot
		/// express it.
		/// </summary>
		CscLessGreater = 7,
		CscLike = 8,
		// Further names that callers use.
		kCscOpEqual = CscEqual,
		kCscOpNotEqual = CscNotEqual,
		kCscOpGreater = CscGreaterThan,
		kCscOpLess = CscLessThan,
		kCscOpGreaterOrEqual = CscGreaterEqual,
		kCscOpLessOrEqual = CscLessEqual,
		kCscOpLike = CscLike
	}

	/// <summary>
	/// Only 1 and 2 are named here; a cast from any other integer still compiles and yields an
	/// unnamed value.
	/// </summary>
	public enum CscPlanarConfig
	{
		CscPlanarConfigContig = 1,
		CscPlanarConfigSeparate = 2
	}

	public enum CscPhotometricInterpretation
	{
		CscPhotometricMinIsWhite = 0,
		CscPhotometricMinIsBlack = 1,
		CscPhotometricRGB = 2,
		CscPhotometricPALETTE = 3,
		/// <summary>
		/// The values jump from 3 to 6, and 4 and 5 have no name here, so such a value prints as a
		/// bare number.
		/// </summary>
		CscPhotometricYCBCR = 6
	}

	[ComImport]
	[Guid("40A4ECA3-6176-411E-80C3-A0F9FA28DB68")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscNumberFormatterClass : ICscNumberFormatter, CscNumberFormatter

	{
		/// <summary>
		/// The bool result reports success. FormattedText and ErrDescription come back as BSTR out
		/// parameters that are marshaled into managed strings.
		/// </summary>
		[DispId(4)]
		public extern virtual bool FormatFieldText([MarshalAs(UnmanagedType.BStr), In] string FieldText, [MarshalAs(UnmanagedType.BStr), Out] out string FormattedText, [MarshalAs(UnmanagedType.BStr), Out] out string ErrDescription);

		/// <summary>
		/// FormatField, FormatFolderField, FormatValItem and FormatTableCell take the target object
		/// itself as a COM interface pointer and return only a bool. Any formatted value therefore
		/// travels through that object, not through a return value.
		/// </summary>
		[DispId(5)]
		public extern virtual bool FormatField([MarshalAs(UnmanagedType.Interface), In] CscXDocField pField);

		[DispId(6)]
		public extern virtual bool FormatFolderField([MarshalAs(UnmanagedType.Interface), In] CscXFolderField pFolderField);

		[DispId(7)]
		public extern virtual bool FormatValItem([MarshalAs(UnmanagedType.Interface), In] ICscXDocValidationItem pValItem);

		[DispId(8)]
		public extern virtual bool FormatTableCell([MarshalAs(UnmanagedType.Interface), In] CscXDocTableCell pTableCell);

		/// <summary>
		/// dummy9 through dummy20 are declared with FHidden, so type library browsers do not show
		/// them. Their DispIds 9 to 20 stay taken, so new members cannot reuse those numbers.
		/// </summary>
		[DispId(9)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy9();

		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy10();

		[DispId(11)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy11();

		[DispId(12)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy12();

		[DispId(13)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy13();

		[DispId(14)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy14();

		[DispId(15)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy15();

		[DispId(16)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy16();

		[DispId(17)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy17();

		[DispId(18)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy18();

		[DispId(19)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy19();

		[DispId(20)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy20();

		/// <summary>
		/// Clone is typed as the ICscFieldFormatter interface rather than this class, so a caller
		/// that needs the class's own members must cast the result.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(997)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual ICscFieldFormatter Clone();

		/// <summary>
		/// Copy takes its source through the shared ICscFieldFormatter interface, so at the
		/// declaration level the source is not limited to a number formatter.
		/// </summary>
		[DispId(998)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void Copy([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);

		/// <summary>
		/// This Equals takes ICscFieldFormatter, so it overloads Object.Equals instead of
		/// overriding it. A call whose argument is typed as object still goes to Object.Equals.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(999)]
		public extern virtual bool Equals([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);

	}

	[ComImport]
	[Guid("12E9039A-7798-4117-AE71-09B3BC5AED0C")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("Galtarix.Cascade.Project._ICscPPGContainerEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscPPGContainerClass : ICscPPGContainer, CscPPGContainer, _ICscPPGContainerEvents_Event

	{
		/// <summary>
		/// ComSourceInterfaces names _ICscPPGContainerEvents in a null-separated list ended by a
		/// double null. Managed handlers can therefore subscribe to the container's COM events
		/// through _ICscPPGContainerEvents_Event. The large DispIds on Apply and RemovePPG must
		/// stay exactly as the type library gives them.
		/// </summary>
		[DispId(1610743810)]
		public extern virtual void Apply();

		/// <summary>
		/// bApplyChanges is passed straight to the COM side. RemovePPG returns nothing, so there is
		/// no managed signal of whether changes were applied.
		/// </summary>
		[DispId(1610743811)]
		public extern virtual void RemovePPG(bool bApplyChanges);

	}

	[ComImport]
	[Guid("E6A7CD34-5995-42AD-8AA1-83DA0DAF9479")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscPercentageFormatterClass : ICscPercentageFormatter, CscPercentageFormatter

	{
		[DispId(4)]
		public extern virtual bool FormatFieldText([MarshalAs(UnmanagedType.BStr), In] string FieldText, [MarshalAs(UnmanagedType.BStr), Out] out string FormattedText, [MarshalAs(UnmanagedType.BStr), Out] out string ErrDescription);

		[DispId(5)]
		public extern virtual bool FormatField([MarshalAs(UnmanagedType.Interface), In] CscXDocField pField);

		[DispId(6)]
		public extern virtual bool FormatFolderField([MarshalAs(UnmanagedType.Interface), In] CscXFolderField pFolderField);

		[DispId(7)]
		public extern virtual bool FormatValItem([MarshalAs(UnmanagedType.Interface), In] ICscXDocValidationItem pValItem);

		[DispId(8)]
		public extern virtual bool FormatTableCell([MarshalAs(UnmanagedType.Interface), In] CscXDocTableCell pTableCell);

		[DispId(9)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy9();

		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy10();

		[DispId(11)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy11();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(12)]
		public extern virtual void dummy12();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(13)]
		public extern virtual void dummy13();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(14)]
		public extern virtual void dummy14();

		[DispId(15)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy15();

		[DispId(16)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy16();

		[DispId(17)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy17();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(18)]
		public extern virtual void dummy18();

		[DispId(19)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy19();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(20)]
		public extern virtual void dummy20();

		[DispId(997)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual ICscFieldFormatter Clone();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(998)]
		public extern virtual void Copy([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);

		/// <summary>
		/// As in the number formatter, this overloads rather than overrides Object.Equals.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(999)]
		public extern virtual bool Equals([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);

	}

	[ComImport]
	[Guid("4F8EC09E-2979-4318-ACF8-4207003C9A94")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("Galtarix.Cascade.Project._ICscMultiFieldScriptValidationEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscMultiFieldScriptValidationClass : ICscMultiFieldScriptValidation, CscMultiFieldScriptValidation, _ICscMultiFieldScriptValidationEvents_Event

	{
		/// <summary>
		/// MethodImpl with InternalCall and Runtime marks these bodies as supplied by the runtime's
		/// interop layer rather than by IL. ValidateSingleField checks one validation item and
		/// returns any message through ErrDescription.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual bool ValidateSingleField([MarshalAs(UnmanagedType.Interface), In] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr), Out] out string ErrDescription);

		/// <summary>
		/// ValidateMultipleFields receives the item collection together with a document.
		/// ValidateMultipleFolderFields, at DispId 9, takes a folder instead. Both report failure
		/// text through ErrDescription.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual bool ValidateMultipleFields([MarshalAs(UnmanagedType.Interface), In] CscXDocValidationItems pValItems, [MarshalAs(UnmanagedType.Interface), In] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr), Out] out string ErrDescription);

		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual bool ValidateMultipleFolderFields([MarshalAs(UnmanagedType.Interface), In] CscXDocValidationItems pValItems, [MarshalAs(UnmanagedType.Interface), In] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr), Out] out string ErrDescription);

		/// <summary>
		/// The hidden dummy10 through dummy20 hold DispIds 10 to 20, between the validation calls
		/// and the required-field members that start at 21.
		/// </summary>
		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy10();

		[DispId(11)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy11();

		[DispId(12)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy12();

		[DispId(13)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy13();

		[DispId(14)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy14();

		[DispId(15)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy15();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(16)]
		public extern virtual void dummy16();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(17)]
		public extern virtual void dummy17();

		[DispId(18)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy18();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(19)]
		public extern virtual void dummy19();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(20)]
		public extern virtual void dummy20();

		/// <summary>
		/// Clone, Copy and Equals here use ICscValidationMethod rather than ICscFieldFormatter, so
		/// a validation object cannot be passed where a formatter is expected.
		/// </summary>
		[DispId(997)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual ICscValidationMethod Clone();

		[DispId(998)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual void Copy([MarshalAs(UnmanagedType.Interface), In] ICscValidationMethod pOther);

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(999)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual bool Equals([MarshalAs(UnmanagedType.Interface), In] ICscValidationMethod pOther);

		/// <summary>
		/// Required fields can be addressed by name or by int position. The managed side passes
		/// Index, OldIndex, NewIndex and FieldIndex through without any check, so any range
		/// handling happens in the COM object.
		/// </summary>
		[DispId(21)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual void AddRequiredFieldName([MarshalAs(UnmanagedType.BStr), In] string Name);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual void RemoveRequiredFieldByIndex([In] int Index);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual void RemoveRequiredFieldByName([MarshalAs(UnmanagedType.BStr), In] string Name);

		[DispId(24)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual void MoveRequiredField([In] int OldIndex, [In] int NewIndex);

		[DispId(25)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual void ChangeRequiredField([In] int FieldIndex, [MarshalAs(UnmanagedType.BStr), In] string NewName);

		/// <summary>
		/// A caller can use RequiredFieldExists to test a name before calling
		/// RemoveRequiredFieldByName or ChangeRequiredField.
		/// </summary>
		[DispId(26)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public extern virtual bool RequiredFieldExists([MarshalAs(UnmanagedType.BStr), In] string FieldName);

	}

	[ComImport]
	[Guid("339D8EAC-D34D-11E0-B521-89104924019B")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscOLProblemCommentsClass : ICscOLProblemComments, CscOLProblemComments

	{
		/// <summary>
		/// Add takes a CscOLProblemComment, which is the interface that CscOLProblemCommentClass
		/// implements, so a newly created comment object can be passed directly.
		/// </summary>
		[DispId(1)]
		public extern virtual void Add([MarshalAs(UnmanagedType.Interface), In] CscOLProblemComment pNewProblemComment);

		[DispId(2)]
		public extern virtual void RemoveByIndex([In] int Index);

		/// <summary>
		/// SwapByIndex sends both index arguments to the COM side without any managed check.
		/// </summary>
		[DispId(3)]
		public extern virtual void SwapByIndex([In] int index1, [In] int index2);

	}

	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("C7506E40-D301-11E0-9572-0800200C9A66")]
	public partial class CscOLProblemCommentClass : ICscOLProblemComment, CscOLProblemComment

	{
		/// <summary>
		/// SetLocalizations hands a CscLocalizations object to the comment at DispId 3 and returns
		/// nothing.
		/// </summary>
		[DispId(3)]
		public extern virtual void SetLocalizations([MarshalAs(UnmanagedType.Interface), In] CscLocalizations pVal);

	}
}
