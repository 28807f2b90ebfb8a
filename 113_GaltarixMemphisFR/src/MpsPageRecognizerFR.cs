/*
 * Declares two COM interop interfaces for a French-suffixed page recognizer: one that takes
 * license activation data and one that runs whole-page recognition and lists predefined languages.
 * Both are ComImport, so the runtime forwards each call to the native COM object, either through
 * its vtable or, because they are dual, through IDispatch using the DispIds.
 */
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.FR
{
	#region IMpsPageRecognizerLicensingFR

	/// <summary>
	/// Dual, dispatchable COM contract with one member; the four licensing values go to the native
	/// object as two-way BSTRs plus an int.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[Guid("41E945C4-3FD8-489E-9396-31667266A042")]
	[ComImport]
	public interface IMpsPageRecognizerLicensingFR
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);
	}

	#endregion IMpsPageRecognizerLicensingFR
	#region IMpsPageRecognizerFR

	/// <summary>
	/// The interface inherits IMpsPageRecognizer, but COM interop does not merge base vtables, so
	/// the base methods are declared again first. Keep their order, because a ComImport interface
	/// maps methods to vtable slots by where they are declared.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[Guid("7E484EF1-4B9F-4692-80F2-87E37BA1C977")]
	[ComImport]
	public interface IMpsPageRecognizerFR : IMpsPageRecognizer
	{
		#region ## Methods from IMpsPageRecognizer ###
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Init();

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Deinit();

		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Recognize([In, MarshalAs(UnmanagedType.Interface)] ICscXDocument pCscXDoc, [In, MarshalAs(UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [In] int PageNr);

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void GetVersion([MarshalAs(UnmanagedType.BStr)] out string pEngine, [MarshalAs(UnmanagedType.BStr)] out string Build);

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Dispose();

		/// <summary>
		/// Same inputs as Recognize, plus paragraph detection parameters and a flag passed as a
		/// plain bool.
		/// </summary>
		[DispId(10)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void Recognize2([In, MarshalAs(UnmanagedType.Interface)] ICscXDocument pCscXDoc, [In, MarshalAs(UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [In, MarshalAs(UnmanagedType.Interface)] IMpsParagraphDetectionParams pMpsParagraphDetectionParams, [In] int PageNr, [In] bool handleSporadicErrorAsEmptyPage);
		#endregion ## Methods from IMpsPageRecognizer ###

		#region ### Language Functions ###
		/// <summary>
		/// FHidden hides this pair from type-library browsers, but it can still be called by vtable
		/// or by DispId 101 and 102.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(101)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		int GetPredefinedLanguageCount();

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(102)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void GetPredefinedLanguage([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);

		/// <summary>
		/// Pair each count call with the fetch call of the same pair (103 with 104, 101 with 102),
		/// because the two pairs are separate native methods.
		/// </summary>
		[DispId(103)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		int GetPredefinedLanguageCountNew();

		[DispId(104)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void GetPredefinedLanguageNew([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);
		#endregion
	}

	#endregion IMpsPageRecognizerFR  

}
