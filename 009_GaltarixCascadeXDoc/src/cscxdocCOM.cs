/*
 * Declares COM interop types for a document model: coclass wrappers marked ComImport, whose
 * methods are extern InternalCall, and enums whose integer values cross the COM boundary. Each
 * call goes from managed code through the runtime's COM layer to the object registered under the
 * class's GUID, with objects passed as interface pointers and strings as BSTRs. The managed side
 * holds no state of its own. Several collection wrappers add items with Append or Add and remove
 * them by integer index. Three of the enums give members extra names that share a value with an
 * earlier member.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.XDoc
{
	[Guid("85B6EF23-7E39-4533-876E-F3F0D63098F2")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class CscLocatorAlternativesFinderClass : CscLocatorAlternativesFinder, ICscLocatorAlternativesFinder
	{
		//
		// Summary:
		//     void ICscLocatorAlternativesFinder::Locate( [in] long Left, [in] long Top, [in]
		//     long Width, [in] long Height, [in] unsigned long PageIndex, [in] CscXDocument*
		//     document)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Locate(int Left, int Top, int Width, int Height, int PageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocument document);

		//
		// Summary:
		//     CscLocatorAlternative* ICscLocatorAlternativesFinder::GetAlternative( [in] VARIANT
		//     Index)
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscLocatorAlternative GetAlternative(int Index);
	}

	/// <summary>
	/// Members without an initializer count up from 0, so MinIsWhite is 0, MinIsBlack 1, RGB 2 and
	/// PALETTE 3, while YCBCR is pinned at 6 and 4 and 5 get no name. Casting an integer such as 4
	/// to this type still succeeds, so a switch over it needs a default branch.
	/// </summary>
	public enum CscPhotometricInterpretation
	{
		/// <summary>
		/// Value 0, which default(CscPhotometricInterpretation) also yields, so an unset field or
		/// array slot reads as MinIsWhite rather than as an error.
		/// </summary>
		CscPhotometricMinIsWhite,
		CscPhotometricMinIsBlack,
		CscPhotometricRGB,
		CscPhotometricPALETTE,
		/// <summary>
		/// The explicit 6 breaks the run: a member added after it without an initializer would
		/// become 7, and one inserted before it would take 4 without moving this value.
		/// </summary>
		CscPhotometricYCBCR = 6
	}
	/// <summary>
	/// Numbering starts at 1, so no member has the value 0 that default(CscPlanarConfig) produces.
	/// A zero read back from an uninitialized variable matches no name, and Enum.IsDefined returns
	/// false for it.
	/// </summary>
	public enum CscPlanarConfig
	{
		CscPlanarConfigContig = 1,
		/// <summary>
		/// Takes 2 by counting on from the 1 above.
		/// </summary>
		CscPlanarConfigSeparate
	}
	/// <summary>
	/// Only four distinct values, 0 to 3, each carrying several names. Because the names share
	/// values, Enum.ToString or Enum.GetName on 1 may return any of CscImgRotation90Right,
	/// A2iAINFO_ROTATE_RIGHT, CscRotateRight or CscRotate90Degree, so code should compare values,
	/// not strings. A switch also accepts one case label per value: two names for 1 as separate
	/// cases will not compile.
	/// </summary>
	public enum CscRotationInfo
	{
		CscImgRotation0,
		CscImgRotation90Right,
		/// <summary>
		/// Left is 2 and 180 is 3, so the values do not rise with the clockwise angle: a right
		/// quarter turn is 1 and a left quarter turn 2.
		/// </summary>
		CscImgRotation90Left,
		CscImgRotation180,
		// Further names that callers use.
		A2iAINFO_ROTATE_RIGHT = CscImgRotation90Right,
		A2iAINFO_ROTATE_LEFT = CscImgRotation90Left,
		A2iAINFO_ROTATE_180 = CscImgRotation180,
		/// <summary>
		/// CscRotateNone is 0, the same as default(CscRotationInfo), so an unset rotation reads as
		/// no rotation.
		/// </summary>
		CscRotateNone = CscImgRotation0,
		CscRotateRight = CscImgRotation90Right,
		CscRotateLeft = CscImgRotation90Left,
		CscRotate180 = CscImgRotation180,
		// Further names that the designer (119) uses.
		CscRotate90Degree = CscImgRotation90Right,
		/// <summary>
		/// Maps to 90 Left, value 2, while CscRotate90Degree is 1. Counting quarter turns would
		/// give 3 for 270 degrees, but that value is CscRotate180.
		/// </summary>
		CscRotate270Degree = CscImgRotation90Left
	}
	/// <summary>
	/// The named options run from 1 to 6, and the extra names add 0 and 7 to 10, so the distinct
	/// values are 0 through 10. There is no [Flags] attribute, so ToString on a value that matches
	/// no member, such as 11, yields the text "11".
	/// </summary>
	public enum CscStgControlOptions
	{
		/// <summary>
		/// Counting continues from this 1: KeepFileOpen is 2, GetPageCount 3, SetNextPageOffset 4,
		/// KeepExistingPages 5 and ColorType 6.
		/// </summary>
		CscStgCtrlTIFFCloseFile = 1,
		CscStgCtrlTIFFKeepFileOpen,
		CscStgCtrlTIFFGetPageCount,
		/// <summary>
		/// TypeLibVar FHidden marks the next member, value 4, as hidden in the exported type
		/// library. In C# it stays an ordinary member and can be used like the others.
		/// </summary>
		[TypeLibVar(TypeLibVarFlags.FHidden)]
		CscStgCtrlTIFFSetNextPageOffset,
		CscStgCtrlTIFFKeepExistingPages,
		CscStgCtrlTIFFColorType,
		// Further names that callers use.
		CscStgControlDefault = 0,
		/// <summary>
		/// INIT maps to KeepFileOpen, 2, and END to CloseFile, 1, so the closing value is
		/// numerically lower than the opening one, and a test such as END &gt; INIT is false.
		/// </summary>
		CI_STG_SINGLEFILE_SAVE_INIT = CscStgCtrlTIFFKeepFileOpen,
		CI_STG_SINGLEFILE_SAVE_END = CscStgCtrlTIFFCloseFile,
		CscSTGControl_EnumerateActive = CscStgCtrlTIFFGetPageCount,
		/// <summary>
		/// Values 7 to 10 are written out explicitly, so reordering or inserting members above them
		/// leaves these numbers unchanged.
		/// </summary>
		CscSTGControl_Restore = 7,
		CscSTGControl_SplitIntoFiles = 8,
		CscSctDeallocateInformation = 9,
		CscSctForceDelete = 10,
		/// <summary>
		/// The CISTGC_, CSC_STGCTRL_ and cscStgControl groups each repeat the same three values: 3
		/// for the page count, 2 for open and 1 for close.
		/// </summary>
		CISTGC_GETPAGECOUNT = CscStgCtrlTIFFGetPageCount,
		CISTGC_OPEN = CscStgCtrlTIFFKeepFileOpen,
		CISTGC_FINISH = CscStgCtrlTIFFCloseFile,
		CSC_STGCTRL_PAGECOUNT = CscStgCtrlTIFFGetPageCount,
		CSC_STGCTRL_OPEN = CscStgCtrlTIFFKeepFileOpen,
		CSC_STGCTRL_CLOSE = CscStgCtrlTIFFCloseFile,
		cscStgControlCountPages = CscStgCtrlTIFFGetPageCount,
		cscStgControlOpen = CscStgCtrlTIFFKeepFileOpen,
		cscStgControlClose = CscStgCtrlTIFFCloseFile,
		/// <summary>
		/// Multipage1 is 2 and Multipage2 is 1, the same KeepFileOpen and CloseFile pair as the
		/// save INIT and END names.
		/// </summary>
		cscSTPMultipage1 = CscStgCtrlTIFFKeepFileOpen,
		cscSTPMultipage2 = CscStgCtrlTIFFCloseFile,
		/// <summary>
		/// Shares 6 with CscStgCtrlTIFFColorType, so the two names cannot be told apart once
		/// converted to a number.
		/// </summary>
		cscStgCtrlFileFormat = CscStgCtrlTIFFColorType,
		// Added to the query below, it changes nothing: the sum asks for the page count.
		cmpSTGC_OVERWRITE = 0,
		cmpSTGC_QUERY = CscStgCtrlTIFFGetPageCount
	}



	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("81CAA875-CCA1-9011-AB06-551B2D7B878A")]
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class CscUsrStatisticClass : CscUsrStatistic, ICscUsrStatistic
	{
		//
		// Summary:
		//     void ICscUsrStatistic::Reset( [in] CscXDocModuleStatistic newVal)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		public virtual extern void Reset([In] CscXDocModuleStatistic newVal);
	}

	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("7F219314-8864-4EDB-A936-9F8DB5B4CC81")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public partial class CscUsrStatisticsClass : CscUsrStatistics, ICscUsrStatistics
	{
		//
		// Summary:
		//     CscUsrStatistic* ICscUsrStatistics::Item( [in] long Index)
		[return: MarshalAs(UnmanagedType.Interface)]
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern CscUsrStatistic Item([In] int Index);

		//
		// Summary:
		//     void ICscUsrStatistics::Add( [in] CscUsrStatistic* pVal)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)][In] CscUsrStatistic pVal);

		//
		// Summary:
		//     void ICscUsrStatistics::Update( [in] long Index, [in] CscUsrStatistic* pVal)
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update([In]int Index, [MarshalAs(UnmanagedType.Interface)][In] CscUsrStatistic pVal);
	}
	/// <summary>
	/// Only two values exist: 0 for the XDoc owner and 1 for the XFolder owner. Each name below
	/// points at one of them, so a value outside 0 and 1 matches no name.
	/// </summary>
	public enum CscValidationItemOwnerType
	{
		/// <summary>
		/// Value 0, which default(CscValidationItemOwnerType) also yields, so an unset owner reads
		/// as this member or any of its aliases such as CscOwnerDocument.
		/// </summary>
		CscValidationItemOwnerTypeXDoc,
		CscValidationItemOwnerTypeXFolder,
		// Further names that callers use.
		vioDocumentField = CscValidationItemOwnerTypeXDoc,
		xvoFields = CscValidationItemOwnerTypeXDoc,
		xvoFolderFields = CscValidationItemOwnerTypeXFolder,
		CscOwnerDocument = CscValidationItemOwnerTypeXDoc,
		CscOwnerFolder = CscValidationItemOwnerTypeXFolder,
		CscVIOwnerDocType = CscValidationItemOwnerTypeXDoc,
		CscVIOwnerFolderType = CscValidationItemOwnerTypeXFolder
	}
	[Guid("44A663D2-E8D3-44FF-A7F3-430F0428A1C4")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class CscVerificationItemsClass : CscVerificationItems, ICscXDocVerificationItems
	{
		//
		// Summary:
		//     CscXDocVerificationItem* ICscXDocVerificationItems::ItemByIndex( [in] long Index)
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern ICscXDocVerificationItem get_ItemByIndex(int Index);

		//
		// Summary:
		//     CscXDocVerificationItem* ICscXDocVerificationItems::ItemByName( [in] BSTR Name)
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern ICscXDocVerificationItem get_ItemByName([MarshalAs(UnmanagedType.BStr)] string Name);

		//
		// Summary:
		//     void ICscXDocVerificationItems::Add( [in] CscXDocVerificationItem* pNewItem,
		//     [in] BSTR Name)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)] ICscXDocVerificationItem pNewItem, [MarshalAs(UnmanagedType.BStr)] string Name);

		//
		// Summary:
		//     void ICscXDocVerificationItems::Clear()
		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
	/// <summary>
	/// Members count up from 0: RulesBased is 0, Specific 1, Generic 2 and Database 3. Inserting a
	/// new member anywhere but the end would shift the numbers that are passed across COM.
	/// </summary>
	public enum CscXDocAlternativeSource
	{
		CscASRulesBased,
		CscASSpecific,
		CscASGeneric,
		CscASDatabase
	}
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("B9FA3835-BC11-4EC8-864D-E42AA7EC024E")]
	public partial class CscXDocAnchorZonesClass : CscXDocAnchorZones, ICscXDocAnchorZones
	{
		//
		// Summary:
		//     void ICscXDocAnchorZones::Append( [in] CscXDocAnchorZone* pAnchorZone)
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([In] [MarshalAs(UnmanagedType.Interface)] CscXDocAnchorZone pAnchorZone);

		//
		// Summary:
		//     void ICscXDocAnchorZones::Remove( [in] long Index)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     CscXDocAnchorZone* ICscXDocAnchorZones::ItemByName( [in] BSTR* Name)
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern CscXDocAnchorZone get_ItemByName([MarshalAs(UnmanagedType.BStr)] [In] ref string Name);

		//
		// Summary:
		//     VARIANT_BOOL ICscXDocAnchorZones::Exists( [in] BSTR Name)
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool get_Exists([MarshalAs(UnmanagedType.BStr)] [In] string Name);
	}
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("924DDCCC-DFED-4001-9DC1-C1D29234B013")]
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class CscXDocAnnotationsClass : CscXDocAnnotations, ICscXDocAnnotations
	{
		//
		// Summary:
		//     void ICscXDocAnnotations::Add( [in] CscXDocAnnotation* pAnnotation)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)][In] CscXDocAnnotation pAnnotation);

		//
		// Summary:
		//     void ICscXDocAnnotations::Remove( [in] long Index)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     void ICscXDocAnnotations::Clear()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Clear();
	}

	/// <summary>
	/// Values run 0 to 4 in declaration order: Unknown 0, LeftToRight 1, DownToTop 2, RightToLeft 3
	/// and TopToDown 4. Unknown is also the default.
	/// </summary>
	public enum CscXDocBarcodeOrientation
	{
		CscXDocBCOriUnknown,
		CscXDocBCOriLeftToRight,
		CscXDocBCOriDownToTop,
		CscXDocBCOriRightToLeft,
		CscXDocBCOriTopToDown
	}
	/// <summary>
	/// Apart from Unknown and Autodetect, each member sets a single bit, so callers can combine
	/// types with the | operator. The enum has no [Flags] attribute, so ToString on a combination
	/// such as Code39 | EAN13, value 5, prints "5" rather than the names.
	/// </summary>
	public enum CscXDocBarcodeTypes
	{
		/// <summary>
		/// Zero has no bits, so a test like (types &amp; CscXDocBCTypeUnknown) != 0 is never true;
		/// compare with == to detect it.
		/// </summary>
		CscXDocBCTypeUnknown,
		CscXDocBCTypeCode39,
		/// <summary>
		/// 8388608 is 0x800000, bit 23, written in decimal. It lies outside Autodetect's 0x7FFFFF,
		/// so this value is not part of that set.
		/// </summary>
		CscXDocBCTypeCheck_Code39 = 8388608,
		/// <summary>
		/// Resumes the power-of-two run at 2. The single-bit types go on doubling up to 0x400000.
		/// </summary>
		CscXDocBCTypeInterleaved25 = 2,
		/// <summary>
		/// 16777216 is 0x1000000, bit 24, the largest value in the enum and also outside
		/// Autodetect.
		/// </summary>
		CscXDocBCTypeCheck_Interleaved25 = 16777216,
		CscXDocBCTypeEAN13 = 4,
		CscXDocBCTypeCode128 = 8,
		CscXDocBCTypeEAN8 = 0x10,
		CscXDocBCTypePDF417 = 0x20,
		CscXDocBCTypeCodabar = 0x40,
		CscXDocBCTypeUPCE = 0x80,
		CscXDocBCTypeIndustrial25 = 0x100,
		CscXDocBCTypeIATA25 = 0x200,
		CscXDocBCTypeMatrix25 = 0x400,
		CscXDocBCTypeCode93 = 0x800,
		CscXDocBCTypePostNet = 0x1000,
		CscXDocBCTypeUCC128 = 0x2000,
		CscXDocBCTypePatch = 0x4000,
		CscXDocBCTypeAztec = 0x8000,
		CscXDocBCTypeDataMatrix = 0x10000,
		CscXDocBCTypeQRCode = 0x20000,
		CscXDocBCTypeUPCA = 0x40000,
		CscXDocBCTypeMaxiCode = 0x80000,
		CscXDocBCTypeCode32 = 0x100000,
		CscXDocBCTypeFullAscii = 0x200000,
		/// <summary>
		/// 0x400000 is bit 22, the highest bit that Autodetect covers.
		/// </summary>
		CscXDocBCTypeIntelligentMail = 0x400000,
		/// <summary>
		/// 0x800000 is bit 23, one above Autodetect's range: 0x7FFFFF &amp; 0x800000 is 0, so this
		/// type is not in the Autodetect set.
		/// </summary>
		CscXDocBCTypePdf417HighAccuracy = 0x800000,
		/// <summary>
		/// 0x7FFFFF sets bits 0 to 22, which are the 23 single-bit types from Code39 (1) to
		/// IntelligentMail (0x400000). For example, 0x7FFFFF &amp; CscXDocBCTypeQRCode gives
		/// 0x20000, so QR Code is included.
		/// </summary>
		CscXDocBCTypeAutodetect = 0x7FFFFF
	}

	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("D9D0D5EA-F7C8-4ADA-81EF-43D9D5707CB3")]
	public partial class CscXDocBarcodesClass : CscXDocBarcodes, ICscXDocBarcodes
	{
		//
		// Summary:
		//     void ICscXDocBarcodes::Append( [in] CscXDocBarcode* pBarcode)
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([MarshalAs(UnmanagedType.Interface)][In] CscXDocBarcode pBarcode);

		//
		// Summary:
		//     void ICscXDocBarcodes::Remove( [in] long Index)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     void ICscXDocBarcodes::Insert( [in] CscXDocBarcode* pBarcode, [in] long Index)
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Insert([In] [MarshalAs(UnmanagedType.Interface)] CscXDocBarcode pBarcode, [In] int Index);
	}
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("DE60388E-7A40-4B0D-87B5-3557CFD81D0D")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocBlocksClass : CscXDocBlocks, ICscXDocBlocks
	{
		//
		// Summary:
		//     void ICscXDocBlocks::Append( [in] CscXDocBlock* pBlock)
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([MarshalAs(UnmanagedType.Interface)][In] CscXDocBlock pBlock);

		//
		// Summary:
		//     void ICscXDocBlocks::Remove( [in] long Index)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     void ICscXDocBlocks::Insert( [in] CscXDocBlock* pBlock, [in] long Index)
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Insert([MarshalAs(UnmanagedType.Interface)][In] CscXDocBlock pBlock, [In] int Index);
	}
	/// <summary>
	/// Unlike most wrappers here, this class is not partial, so it cannot be extended in another
	/// file. Its members are addressed by page index rather than by list position, and ContainsPage
	/// returns a VARIANT_BOOL marshalled to bool, which a caller can check before calling
	/// get_ItemByPage.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("026F17BD-F3A5-4E52-9C88-41A1B85075BB")]
	[ComImport]
	public class CscXDocBoundingBoxesClass : CscXDocBoundingBoxes, ICscXDocBoundingBoxes
	{
		//
		// Summary:
		//     CscXDocBoundingBox* ICscXDocBoundingBoxes::ItemByPage( [in] long PageIndex)
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocBoundingBox get_ItemByPage([In] int PageIndex);

		//
		// Summary:
		//     VARIANT_BOOL ICscXDocBoundingBoxes::ContainsPage( [in] long PageIndex)
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ContainsPage([In] int PageIndex);

		//
		// Summary:
		//     void ICscXDocBoundingBoxes::Add( [in] CscXDocBoundingBox* pVal)
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Add([In][MarshalAs(UnmanagedType.Interface)] CscXDocBoundingBox pVal);

		//
		// Summary:
		//     void ICscXDocBoundingBoxes::RemovePage( [in] long PageIndex)
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void RemovePage([In] int PageIndex);

		//
		// Summary:
		//     void ICscXDocBoundingBoxes::Clear()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		public virtual extern void Clear();
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("9CA45A99-6CA8-4F1F-BBDB-D96A720537DA")]
	public partial class CscXDocBoxesClass : CscXDocBoxes, ICscXDocBoxes
	{
		//
		// Summary:
		//     void ICscXDocBoxes::Append( [in] CscXDocBox* pWord)
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([In][MarshalAs(UnmanagedType.Interface)] CscXDocBox pWord);

		//
		// Summary:
		//     void ICscXDocBoxes::Remove( [in] long Index)
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     void ICscXDocBoxes::Clear()
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		//
		// Summary:
		//     void ICscXDocBoxes::Insert( [in] CscXDocBox* pBox, [in] long Index)
		[DispId(5)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Insert([In] [MarshalAs(UnmanagedType.Interface)] CscXDocBox pBox, [In] int Index);
	}

	[Guid("4083B5B2-B627-428B-B456-4A63AF44E3D8")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocCharClass : CscXDocChar, ICscXDocChar
	{
		//
		// Summary:
		//     void ICscXDocChar::ClearAlternatives()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(10)]
		public virtual extern void ClearAlternatives();

		//
		// Summary:
		//     void ICscXDocChar::AppendAlternative( [in] CscXDocChar* pChar)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(11)]
		public virtual extern void AppendAlternative([In][MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);
	}




	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("FC3F85F3-B3CB-48D2-9979-6382C21FD93A")]
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class CscXDocCharsClass : CscXDocChars, ICscXDocChars
	{
		//
		// Summary:
		//     void ICscXDocChars::Append( [in] CscXDocChar* pChar)
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([In][MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);

		//
		// Summary:
		//     void ICscXDocChars::Insert( [in] long Index, [in] CscXDocChar* pChar)
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Insert([In] int Index, [In][MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);

		//
		// Summary:
		//     void ICscXDocChars::Remove( [in] long Index)
		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     void ICscXDocChars::ParseXml( [in] BSTR xmlText)
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(18)]
		public virtual extern void ParseXml([In][MarshalAs(UnmanagedType.BStr)] string xmlText);

		//
		// Summary:
		//     BSTR ICscXDocChars::SaveToString()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(19)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string SaveToString();

		//
		// Summary:
		//     void ICscXDocChars::LoadFromString( [in] BSTR* xmlText)
		[DispId(20)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void LoadFromString([In][MarshalAs(UnmanagedType.BStr)] ref string xmlText);
	}
	[Guid("2276FEB8-CD3C-43A5-A643-75E179EB465E")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public partial class CscXDocFieldAlternativesClass : CscXDocFieldAlternatives, ICscXDocFieldAlternatives
	{
		//
		// Summary:
		//     CscXDocFieldAlternative* ICscXDocFieldAlternatives::Create()
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern CscXDocFieldAlternative Create();

		//
		// Summary:
		//     void ICscXDocFieldAlternatives::Remove( [in] VARIANT Index)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Remove([In] int Index);

		//
		// Summary:
		//     CscXDocFieldAlternative* ICscXDocFieldAlternatives::AddNew()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocFieldAlternative AddNew();
	}
	/// <summary>
	/// Not partial either; every method is an extern COM call routed to the object created from the
	/// GUID above. Start and CaptureSnapshot take the same two interface-pointer arguments, a
	/// tracking-settings object and a field collection. Activate passes a bool that the summary
	/// gives as VARIANT_BOOL, and Stop and Clear take no arguments.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("91B6F2F8-EBE9-42B3-AE32-568634AB4DE4")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscXDocFieldChangeTrackerClass : CscXDocFieldChangeTracker, ICscXDocFieldChangeTracker
	{
		//
		// Summary:
		//     void ICscXDocFieldChangeTracker::Clear()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Clear();

		//
		// Summary:
		//     void ICscXDocFieldChangeTracker::Start( [in] CscXDocFieldTrackingSettings* pXDocFieldTrackingSettings,
		//     [in] CscXDocFields* pXDocFields)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		public virtual extern void Start([In][MarshalAs(UnmanagedType.Interface)] CscXDocFieldTrackingSettings pXDocFieldTrackingSettings, [In][MarshalAs(UnmanagedType.Interface)] CscXDocFields pXDocFields);

		//
		// Summary:
		//     void ICscXDocFieldChangeTracker::Stop()
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		public virtual extern void Stop();

		//
		// Summary:
		//     void ICscXDocFieldChangeTracker::Activate( [in] VARIANT_BOOL flag)
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		public virtual extern void Activate([In]bool flag);

		//
		// Summary:
		//     void ICscXDocFieldChangeTracker::CaptureSnapshot( [in] CscXDocFieldTrackingSettings*
		//     pXDocFieldTrackingSettings, [in] CscXDocFields* pXDocFields)
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void CaptureSnapshot([In][MarshalAs(UnmanagedType.Interface)] CscXDocFieldTrackingSettings pXDocFieldTrackingSettings, [In][MarshalAs(UnmanagedType.Interface)] CscXDocFields pXDocFields);
	}
}
