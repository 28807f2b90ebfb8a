/*
 * Declares managed COM interop bindings for an OCR engine: interfaces, coclasses and enums whose
 * members have no C# bodies, because the runtime forwards each call to the registered COM
 * component. Recognizers and readers take an image or document together with a profile or settings
 * object. They return recognized text and confidence through out parameters, or write into the
 * document and subfield objects they are given. Each recognizer exposes Init and Deinit next to
 * its recognition calls. Licensing classes expose ActivateLicense separately. The enums supply the
 * integer codes that settings and profiles pass across the COM boundary.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.FR
{
	/// <summary>
	/// Dual interface: callers can reach it through the vtable or through IDispatch by DispId. The
	/// GUID must match the component's registered interface ID, or the cast from the COM object
	/// fails.
	/// </summary>
	[ComImport]
	[Guid("03B133A2-764F-4008-80AD-FA995D89397A")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible)]
	public interface IMpsZoneRecognizerFR : IMpsZoneRecognizer
	{
		#region IMpsZoneRecognizer Members

		/// <summary>
		/// COM interop does not flatten base interfaces into the vtable, so every inherited member
		/// is redeclared here with new. Declaration order sets the vtable slot order, so reordering
		/// or inserting members misroutes calls to the wrong native method.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void Init();

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void Deinit();

		/// <summary>
		/// Recognizes one rectangle given by Left, Top, Width and Height on pImage, using
		/// pMpsProfile. The text comes back as a BSTR and the confidence as a double. The chars
		/// object is passed in, not returned.
		/// </summary>
		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void Recognize([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In] int Left, [In] int Top, [In] int Width, [In] int Height, [MarshalAs(UnmanagedType.BStr)] out string pResultText, out double pResultConf, [In][MarshalAs(UnmanagedType.Interface)] ICscXDocChars pCscChars);

		/// <summary>
		/// Batch form of Recognize. Count is passed separately from the four coordinate SafeArrays
		/// of VT_I4, which are marshaled by ref. Texts and confidences come back as new SafeArrays
		/// of VT_BSTR and VT_R8.
		/// </summary>
		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void Recognize2([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In] int Count, [In][MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pLefts, [In][MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pTops, [In][MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pWidths, [In][MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_I4)] ref int[] pHeights, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] out string[] pResultTexts, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_R8)] out double[] pResultConfs);

		[DispId(8)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void GetVersion([MarshalAs(UnmanagedType.BStr)] out string pEngine, [MarshalAs(UnmanagedType.BStr)] out string Build);

		/// <summary>
		/// FHidden only hides the member in type-library browsers. It stays callable through the
		/// vtable and DispId 9.
		/// </summary>
		[DispId(9)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void Dispose();

		/// <summary>
		/// Hidden count paired with GetPredefinedLanguage. The non-hidden New pair at DispIds 103
		/// and 104 has the same signatures.
		/// </summary>
		[DispId(101)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new int GetPredefinedLanguageCount();

		[DispId(102)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void GetPredefinedLanguage([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);

		[DispId(103)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new int GetPredefinedLanguageCountNew();

		[DispId(104)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		new void GetPredefinedLanguageNew([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);
		#endregion
	}

	/// <summary>
	/// Stand-alone dual interface with no base interface, so its single method sits in the first
	/// slot after the IDispatch methods.
	/// </summary>
	[ComImport]
	[Guid("6F6F7476-6791-42F9-A6A8-438A651123B3")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible)]
	public interface IMpsZoneRecognizerLicensingFR
	{
		/// <summary>
		/// Takes three BSTR strings and an int CheckSum. What the component checks is not visible
		/// from the managed side.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void ActivateLicense([In][MarshalAs(UnmanagedType.BStr)] string CompanyName, [In][MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In][MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);
	}

	/// <summary>
	/// Orientation values are single bits, so they can be OR-combined. Autodetect = 15 is 1|2|4|8,
	/// every direction at once. The type has no [Flags], so a combination such as 3 prints as "3"
	/// from ToString.
	/// </summary>
	public enum MpsFRBarcodeOrientation
	{
		MpsFRBOUnknown = 0,
		MpsFRBOLeft_To_Right = 1,
		MpsFRBODown_To_Top = 2,
		MpsFRBORight_To_Left = 4,
		MpsFRBOTop_To_Down = 8,
		MpsFRBOAutodetect = 15
	}

	/// <summary>
	/// Each barcode type is its own power-of-two bit, from 1 up to 4194304 (bit 22). Autodetect =
	/// -1 sets all 32 bits in two's complement, so it includes every listed type. Without [Flags],
	/// combined values print as numbers.
	/// </summary>
	public enum MpsFRBarcodeTypes
	{
		MpsFRBTUnknown = 0,
		MpsFRBTCode39 = 1,
		MpsFRBTInterleaved25 = 2,
		MpsFRBTEAN13 = 4,
		MpsFRBTCode128 = 8,
		MpsFRBTEAN8 = 16,
		MpsFRBTPDF417 = 32,
		MpsFRBTCodabar = 64,
		MpsFRBTUPCE = 128,
		MpsFRBTIndustrial25 = 256,
		MpsFRBTIATA25 = 512,
		MpsFRBTMatrix25 = 1024,
		MpsFRBTCode93 = 2048,
		MpsFRBTPostNet = 4096,
		MpsFRBTUCC128 = 8192,
		MpsFRBTPatch = 16384,
		MpsFRBTAztec = 32768,
		MpsFRBTDataMatrix = 65536,
		MpsFRBTQRCode = 131072,
		MpsFRBTUPCA = 262144,
		MpsFRBTMaxiCode = 524288,
		MpsFRBTCode32 = 1048576,
		MpsFRBTFullAscii = 2097152,
		MpsFRBTIntelligentMail = 4194304,
		MpsFRBTAutodetect = -1
	}

	/// <summary>
	/// Implicit values 0, 1 and 2. Inserting a member before Autodetect would change the code sent
	/// to the component.
	/// </summary>
	public enum MpsFRCJKTextDirection
	{
		MpsFRCJKTD_Horizontal,
		MpsFRCJKTD_Vertical,
		MpsFRCJKTD_Autodetect
	}

	/// <summary>
	/// Values 0 to 2 by declaration order. Only the integer crosses the interop boundary, so the
	/// order is the contract.
	/// </summary>
	public enum MpsFRCaseRecognitionMode
	{
		MpsFRCRMAutoCase,
		MpsFRCRMSmallCase,
		MpsFRCRMCapitalCase
	}

	/// <summary>
	/// Values 0 to 7 by position. New members belong at the end so the existing codes keep their
	/// values.
	/// </summary>
	public enum MpsFRFieldMarkingType
	{
		MpsFRFMTSimpleText,
		MpsFRFMTUnderlinedText,
		MpsFRFMTTextInFrame,
		MpsFRFMTGreyBoxes,
		MpsFRFMTCharBoxSeries,
		MpsFRFMTSimpleComb,
		MpsFRFMTCombInFrame,
		MpsFRFMTPartitionedFrame
	}

	/// <summary>
	/// All values are implicit: Fast, Balanced and Full are 0 to 2, and the image modes continue at
	/// 3 to 5.
	/// </summary>
	public enum MpsFRRecognitionMode
	{
		MpsFRFastMode,
		MpsFRBalancedMode,
		MpsFRFullMode,
		// The image modes that the FineReader profile page (115) sets and reads.
		MpsFRRecognitionModeColor,
		MpsFRRecognitionModeBitonal,
		MpsFRRecognitionModeGrayscale
	}

	/// <summary>
	/// 0 to 4 by position. Unknown is 4, not 0, so a default-initialized field reads as NoRotation.
	/// </summary>
	public enum MpsFRRotationType
	{
		MpsFRRTNoRotation,
		MpsFRRTClockwise,
		MpsFRRTCounterclockwise,
		MpsFRRTUpsidedown,
		MpsFRRTUnknown
	}

	/// <summary>
	/// 0 to 4 by position. Unknown is the zero default here.
	/// </summary>
	public enum MpsFRTextCategory
	{
		MpsFRTCUnknown,
		MpsFRTCNaturalText,
		MpsFRTCTableCells,
		MpsFRTCFormFields,
		MpsFRTCListing
	}

	/// <summary>
	/// DetectByLocale to Japanese take 0 to 6. Auto is pinned to 29, so the values from 7 to 28
	/// have no names, and casting one of them yields an unnamed enum value.
	/// </summary>
	public enum MpsFRWritingStyle
	{
		MpsFRWSDetectByLocale,
		MpsFRWSAmerican,
		MpsFRWSGerman,
		MpsFRWSRussian,
		MpsFRWSPolish,
		MpsFRWSThai,
		MpsFRWSJapanese,
		MpsFRWSAuto = 29
	}

	[Guid("DCB1C7BB-09A9-48AA-AF7B-F2D7B5AD2052")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces(typeof(_IMpsOCRFREvents))]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class MpsOCRFRClass : IMpsOCRFR, MpsOCRFR, _IMpsOCRFREvents_Event
	{
		/// <summary>
		/// COM-creatable class. ComSourceInterfaces wires _IMpsOCRFREvents so managed handlers can
		/// be attached through _IMpsOCRFREvents_Event. Each extern virtual member dispatches
		/// through the COM object, and its DispId must match the component's numbering.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void SetLicenseFile([In][MarshalAs(UnmanagedType.BStr)] string LicFile, [In] int LicType);

		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Init();

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		public virtual extern void Deinit();

		/// <summary>
		/// Reads a whole document in place. Results go into pDocument rather than a return value,
		/// and pSettings supplies the options.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		public virtual extern void ReadDocument([MarshalAs(UnmanagedType.Interface)] ICscXDocument pDocument, [MarshalAs(UnmanagedType.Interface)] MpsOCRFRSettings pSettings);

		/// <summary>
		/// DispIds 4 to 6 and 12 are not used by this class, so its numbering has gaps. DispIds
		/// matter only for late-bound calls.
		/// </summary>
		[DispId(8)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int GetPredefinedLanguageCount();

		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void GetPredefinedLanguage([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);

		[DispId(13)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int GetPredefinedLanguageCountNew();

		[DispId(14)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void GetPredefinedLanguageNew([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);

		/// <summary>
		/// Reads one zone described by pZoneSettings from pDocument and writes the outcome into the
		/// caller-supplied pResult subfield.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern void ReadZone([MarshalAs(UnmanagedType.Interface)] ICscXDocument pDocument, [MarshalAs(UnmanagedType.Interface)] MpsOCRFRZoneSettings pZoneSettings, [MarshalAs(UnmanagedType.Interface)] ICscXDocSubField pResult);

		/// <summary>
		/// Same result path as ReadZone, but the image is passed as an int by reference instead of
		/// a document. The component decides how that int is interpreted.
		/// </summary>
		[DispId(10)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ReadZoneImage(ref int pImage, [MarshalAs(UnmanagedType.Interface)] MpsOCRFRZoneSettings pZoneSettings, [MarshalAs(UnmanagedType.Interface)] ICscXDocSubField pResult);

		/// <summary>
		/// Same parameter list as ReadZone, under its own DispId 11.
		/// </summary>
		[DispId(11)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ReadZone2([MarshalAs(UnmanagedType.Interface)] ICscXDocument pDocument, [MarshalAs(UnmanagedType.Interface)] MpsOCRFRZoneSettings pZoneSettings, [MarshalAs(UnmanagedType.Interface)] ICscXDocSubField pResult);
	}

	/// <summary>
	/// COM-creatable licensing class. Its only member mirrors
	/// IMpsZoneRecognizerLicensingFR.ActivateLicense under DispId 1.
	/// </summary>
	[Guid("544CD449-E24F-4EB8-8180-A9FFE5833CE7")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class MpsOCRFRLicensingClass : IMpsOCRFRLicensing, MpsOCRFRLicensing
	{
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ActivateLicense([In][MarshalAs(UnmanagedType.BStr)] string CompanyName, [In][MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In][MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);
	}

	/// <summary>
	/// Holds the blank-out regions for a zone: a count, indexed access, add and clear. It is passed
	/// to the ReadZone methods as MpsOCRFRZoneSettings.
	/// </summary>
	[Guid("F7A8E904-4369-4D15-B7EB-3452A29824BE")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class MpsOCRFRZoneSettingsClass : IMpsOCRFRZoneSettings, MpsOCRFRZoneSettings
	{
		/// <summary>
		/// Count paired with GetBlankOutRegion(Idx). Range checks on Idx happen in the component,
		/// not here.
		/// </summary>
		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int GetBlankOutRegionCount();

		/// <summary>
		/// Returns the region as an interface pointer marshaled by the runtime wrapper.
		/// </summary>
		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern MpsFRBlankOutRegion GetBlankOutRegion([In] int Idx);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(8)]
		public virtual extern void AddBlankOutRegion([MarshalAs(UnmanagedType.Interface)][In] MpsFRBlankOutRegion pVal);

		/// <summary>
		/// Removes all regions. A later GetBlankOutRegionCount is then expected to reflect the
		/// cleared list.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(9)]
		public virtual extern void ClearBlankOutRegions();
	}

	/// <summary>
	/// Stage codes 0 to 6 by declaration order, from Open to UserUpdate. Reordering them changes
	/// the integers the component reports or receives.
	/// </summary>
	public enum MpsPageProcessingStageEnum
	{
		MpsPPSOpen,
		MpsPPSPreprocess,
		MpsPPSAnalysis,
		MpsPPSRecognition,
		MpsPPSSynthesis,
		MpsPPSExport,
		MpsPPSUserUpdate
	}

	[Guid("972719A8-0120-401E-8CD5-4DC58D475F4E")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class MpsPageRecogProfileFRClass : IMpsPageRecogProfileFR, MpsPageRecogProfileFR
	{
		/// <summary>
		/// Profile for page recognition. Members carry DispIds from 6 up to 999, and hidden members
		/// remain callable.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(6)]
		public virtual extern void ActivateLicense([In][MarshalAs(UnmanagedType.BStr)] string CompanyName, [In][MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In][MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);

		/// <summary>
		/// Returns GUID strings as a SafeArray of BSTR, converted by the runtime into a managed
		/// string array.
		/// </summary>
		[DispId(13)]
		[return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern string[] GetDependentProfileGuids();

		/// <summary>
		/// Returns the copy through the IMpsRecogProfile interface, so callers cast it back to
		/// reach page-profile members.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(997)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern IMpsRecogProfile Clone();

		/// <summary>
		/// Copies state from pOther into this profile, the reverse direction of Clone.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(998)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Copy([In][MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		/// <summary>
		/// This is an overload, not an override of Object.Equals. A call with an IMpsRecogProfile
		/// argument goes to the component, while a call with an object-typed argument still runs
		/// Object.Equals.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(999)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern bool Equals([In][MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);

		/// <summary>
		/// Creates a page recognizer through the component and returns it as IMpsPageRecognizer.
		/// </summary>
		[DispId(20)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern IMpsPageRecognizer CreateRecognizer();

		[DispId(22)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetWordSeparators();

		[DispId(27)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool IsImageTransferModeFileBased();

		/// <summary>
		/// The answer comes back in the out bool, not as a return value.
		/// </summary>
		[DispId(129)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void CheckForHandprintLanguage([In][MarshalAs(UnmanagedType.BStr)] string Language, out bool isHandprintLang);
	}

	[Guid("105E0E84-81EB-4339-95C1-24DDB563C0EC")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces(typeof(_IMpsPageRecognizerEventsFR))]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class MpsPageRecognizerFRClass : IMpsPageRecognizerFR, MpsPageRecognizerFR, _IMpsPageRecognizerEventsFR_Event
	{
		/// <summary>
		/// Page recognizer coclass. It raises _IMpsPageRecognizerEventsFR events, and its DispIds
		/// line up with IMpsZoneRecognizerFR for the shared members.
		/// </summary>
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Init();

		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Deinit();

		/// <summary>
		/// Recognizes page PageNr of pCscXDoc with pMpsProfile and writes the results into the
		/// document itself.
		/// </summary>
		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Recognize([In] [MarshalAs(UnmanagedType.Interface)] ICscXDocument pCscXDoc, [In] [MarshalAs(UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [In] int PageNr);

		[DispId(7)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void GetVersion([MarshalAs(UnmanagedType.BStr)] out string pEngine, [MarshalAs(UnmanagedType.BStr)] out string Build);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(9)]
		public virtual extern void Dispose();

		/// <summary>
		/// Extended Recognize. It adds paragraph-detection parameters and a bool that is passed
		/// straight through to the component.
		/// </summary>
		[DispId(10)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Recognize2([In] [MarshalAs(UnmanagedType.Interface)] ICscXDocument pCscXDoc, [In] [MarshalAs(UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile,[In] [MarshalAs(UnmanagedType.Interface)] IMpsParagraphDetectionParams pMpsParagraphDetectionParams, [In] int PageNr, [In] bool handleSporadicErrorAsEmptyPage);

		/// <summary>
		/// Hidden count paired with GetPredefinedLanguage. The non-hidden New pair under DispIds
		/// 103 and 104 has the same signatures.
		/// </summary>
		[DispId(101)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern int GetPredefinedLanguageCount();

		[DispId(102)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void GetPredefinedLanguage([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(103)]
		public virtual extern int GetPredefinedLanguageCountNew();

		[DispId(104)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void GetPredefinedLanguageNew([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);
	}
}
