/*
 * Declares the COM interop contracts for recognition profiles, a zone recognizer and paragraph
 * detection settings. IMpsRecogProfile is the base; IMpsZoneRecogProfile and
 * IMpsZoneRecogProfileFR each repeat the inherited members in the same order before adding their
 * own, because COM interop takes a ComImport interface's vtable only from what it declares. A zone
 * profile builds an IMpsZoneRecognizer through CreateRecognizer, and that recognizer's Recognize
 * methods take a zone profile back as an argument. IMpsParagraphDetectionParams is passed to the
 * page recognizer's Recognize2.
 */
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.FR
{
	#region IMpsRecogProfile interfaces considered almost private //
	#region also referenced profiles // 

	/// <summary>
	/// Base profile contract. Methods are declared in native vtable order, not in DispId order: the
	/// order in which the derived profile interfaces repeat them.
	/// </summary>
	[ComImport, Guid("E5F4B606-289B-4EAE-9461-65F68BDEFCA4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public partial interface IMpsRecogProfile
	{
		/// <summary>
		/// Hidden from type-library browsers but still in the vtable, so it must stay in this slot
		/// even if managed code never calls it.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);

		#region IMpsRecogProfile methods still needed // 

		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);

		/// <summary>
		/// The native side returns a SAFEARRAY of BSTR, which the marshaller turns into a managed
		/// string array.
		/// </summary>
		[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
		string[] GetDependentProfileGuids();

		#endregion IMpsRecogProfile methods still needed // 

		/// <summary>
		/// This overload takes an IMpsRecogProfile, so a call on an interface-typed reference with
		/// a profile argument goes to the native method, while a call made through an object
		/// reference goes to object.Equals.
		/// </summary>
		[DispId(999), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		bool Equals([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		[DispId(998), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void Copy([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		[DispId(997), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IMpsRecogProfile Clone();

	}
	/// <summary>
	/// Inheriting from IMpsRecogProfile alone does not give this interface the base slots in its
	/// vtable, so the six base members are repeated here in the same order, and CreateRecognizer
	/// comes after them.
	/// </summary>
	[ComImport, Guid("1A8E5D4B-E195-4488-825B-C720C5E560BA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IMpsZoneRecogProfile : IMpsRecogProfile
	{
		#region IMpsRecogProfile methods still needed // 

		[DispId(6), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);

		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);

		[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
		string[] GetDependentProfileGuids();

		[DispId(999), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		bool Equals([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		[DispId(998), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void Copy([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		[DispId(997), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IMpsRecogProfile Clone();
		#endregion IMpsRecogProfile methods still needed // 

		/// <summary>
		/// This is the link from a profile to a recognizer: the IMpsZoneRecognizer it returns is
		/// the object whose Recognize and Recognize2 take a zone profile.
		/// </summary>
		[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IMpsZoneRecognizer CreateRecognizer();
	}

	#endregion
	#endregion IMpsRecogProfile interfaces considered almost private //

	#region IMpsZoneRecogProfileFR
	/// <summary>
	/// FNonExtensible marks the dispatch interface as closed to members added at run time; the
	/// repeated block must match IMpsZoneRecogProfile slot for slot, followed by the one member
	/// that belongs only to this interface.
	/// </summary>
	[ComImport, Guid("045BA950-DF64-479B-9DFA-9BFFBDD01784"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface IMpsZoneRecogProfileFR : IMpsZoneRecogProfile
	{
		#region ## Methods from IMpsZoneRecogProfile ##

		[DispId(6), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);

		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);

		[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
		string[] GetDependentProfileGuids();

		[DispId(999), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		bool Equals([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		[DispId(998), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void Copy([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		[DispId(997), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IMpsRecogProfile Clone();

		[DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IMpsZoneRecognizer CreateRecognizer();

		#endregion
		/// <summary>
		/// The answer comes back through an out bool rather than a return value.
		/// </summary>
		[DispId(177), MethodImpl(MethodImplOptions.InternalCall)]
		void CheckForHandprintLanguage([In, MarshalAs(UnmanagedType.BStr)] string Language, out bool isHandprintLang);
	}
	#endregion IMpsZoneRecogProfileFR

	#region IMpsZoneRecognizer
	/// <summary>
	/// Init, Deinit and Dispose are separate native calls; the order they must be called in is set
	/// by the native object.
	/// </summary>
	[ComImport, Guid("6BEC6E54-DED8-4C4D-98B9-3799A4366A0F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IMpsZoneRecognizer
	{
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		void Init();

		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
		void Deinit();

		/// <summary>
		/// Recognizes one rectangle of the image, given as Left, Top, Width and Height, and returns
		/// the text as a BSTR and its confidence as a double; pCscChars is passed into the call.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		void Recognize([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In, MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In] int Left, [In] int Top, [In] int Width, [In] int Height, [MarshalAs(UnmanagedType.BStr)] out string pResultText, out double pResultConf, [In, MarshalAs(UnmanagedType.Interface)] ICscXDocChars pCscChars);

		/// <summary>
		/// Handles several rectangles in one call: Count is passed together with four SAFEARRAYs of
		/// VT_I4 for the rectangle bounds, and texts and confidences come back as SAFEARRAYs of
		/// BSTR and VT_R8.
		/// </summary>
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		void Recognize2([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In, MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In] int Count, [In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pLefts, [In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pTops, [In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pWidths, [In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pHeights, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] out string[] pResultTexts, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_R8)] out double[] pResultConfs);

		[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
		void GetVersion([MarshalAs(UnmanagedType.BStr)] out string pEngine, [MarshalAs(UnmanagedType.BStr)] out string Build);

		[DispId(9), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void Dispose();
	}
	#endregion

	#region IMpsParagraphDetectionParams
	/// <summary>
	/// Settings object for paragraph detection; each property's getter and setter share one DispId,
	/// as IDispatch property get and put.
	/// </summary>
	[ComImport, Guid("643BC8AC-0A8A-4BEA-AB49-098FC99703D4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface IMpsParagraphDetectionParams
	{
		/// <summary>
		/// The three sensitivity values below are doubles set independently of this flag; the
		/// interface itself does not link them.
		/// </summary>
		[DispId(1)]
		bool IsParagraphDetectionEnabled { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

		[DispId(2)]
		double VerticalSpacingSensitivity { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

		[DispId(3)]
		double HorizontalSpacingSensitivity { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

		[DispId(4)]
		double IndentationSpacingSensitivity { [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }


		/// <summary>
		/// Read-only: it has only a getter, so managed code can read this value but cannot set it
		/// through this interface.
		/// </summary>
		[DispId(5)]
		int FoxParagraphDetectionParams { [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; }
	}
	#endregion

}
