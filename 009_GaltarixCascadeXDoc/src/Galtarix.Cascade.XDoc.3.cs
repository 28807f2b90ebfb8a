/*
 * Declares managed bindings for COM classes of the document model, together with the enums their
 * callers pass around. Each class is marked ComImport with a fixed Guid and no generated class
 * interface, so creating one with new activates the registered COM class. Every extern method
 * marked InternalCall runs on that COM object through the interfaces the class lists, not as
 * managed code. DispId attributes fix the dispatch numbers used by late-bound callers, strings
 * cross as BSTRs, and object parameters cross as COM interfaces. Several enums add members that
 * alias earlier values, so one number can carry more than one name.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.XDoc {
	// CscXDocLicensing
	[Guid("C70B9A23-EBA9-49BD-BCEA-3BF6F877A618")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscXDocLicensingClass : ICscXDocLicensing, CscXDocLicensing {
		// Void ActivateLicense(BSTR, BSTR, BSTR, Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		public virtual extern void ActivateLicense(
			[In, MarshalAs(UnmanagedType.BStr)] string CompanyName,
			[In, MarshalAs(UnmanagedType.BStr)] string DeveloperName,
			[In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate,
			[In] int CheckSum);
	}
	/// <summary>
	/// Values follow declaration order from 0, so Horizontal is 0 and Vertical is 1; no member is
	/// aliased, so each number has exactly one name.
	/// </summary>
	public enum CscXDocLineDirections {
		CscXDocLineDirectionHorizontal,
		/// <summary>
		/// Adding a member above this one would shift Vertical from 1 to 2, so new members belong
		/// after it.
		/// </summary>
		CscXDocLineDirectionVertical,
	}

	/// <summary>
	/// Values follow declaration order from 0, so Normal is 0, Dotted 1, Slashed 2 and
	/// DoubleSlashed 3; inserting or reordering members would renumber every member after the
	/// change.
	/// </summary>
	public enum CscXDocLineTypes {
		CscXDocLineTypeNormal,
		CscXDocLineTypeDotted,
		CscXDocLineTypeSlashed,
		/// <summary>
		/// DoubleSlashed is the last implicit value, 3, so a new member appended after it would
		/// take 4.
		/// </summary>
		CscXDocLineTypeDoubleSlashed,
	}
	// CscXDocLines
	[Guid("66CBA82A-352F-49E1-8EAC-062E75238A3F")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocLinesClass : ICscXDocLines, CscXDocLines {
		// Void Append(CscXDocLine)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocLine pWord);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Remove([In] int Index);
		// Void Clear()
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Clear();
	}
	/// <summary>
	/// Named is 0, Nominal 1 and Pronominal 2, all implicit from declaration order, with no
	/// aliases.
	/// </summary>
	public enum CscXDocMentionType {
		CscXDocMentionTypeNamed,
		CscXDocMentionTypeNominal,
		/// <summary>
		/// Pronominal holds the highest value, 2; a cast from any larger int still compiles but
		/// matches no named member.
		/// </summary>
		CscXDocMentionTypePronominal,
	}
	// CscXDocMentions
	[Guid("97DEF1DA-C737-4ACD-A316-98DC1C8FB877")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocMentionsClass : ICscXDocMentions, CscXDocMentions {
		// Void Append(CscXDocMention)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocMention pXDocMention);
		// Void Insert(Int32, CscXDocMention)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Insert([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscXDocMention pXDocMention);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Remove([In] int Index);
	}
	/// <summary>
	/// The first eight members take 0 through 7 in declaration order. Every later member either
	/// reuses one of those numbers or, like cscXDocStatLastModification, is set explicitly, so the
	/// enum has more names than distinct values.
	/// </summary>
	public enum CscXDocModuleStatistic {
		/// <summary>
		/// CscXDocModuleUnknown is 0, which is also the default of an uninitialised field or
		/// variable of this enum type.
		/// </summary>
		CscXDocModuleUnknown,
		CscXDocCorrection,
		CscXDocValidation,
		CscXDocDocumentReview,
		CscXDocVerification,
		/// <summary>
		/// CscXDocServerInstance1 is 5 and CscXDocServerInstance2 is 6; both are later reused by
		/// two alias names each.
		/// </summary>
		CscXDocServerInstance1,
		CscXDocServerInstance2,
		/// <summary>
		/// CscXDocServerKBLearning is 7, the last implicit value, and no alias below maps to it.
		/// </summary>
		CscXDocServerKBLearning,
		// Further names that callers use.
		CscModuleServer1 = CscXDocServerInstance1,
		/// <summary>
		/// CscModuleServer2 shares 6 with CscXDocServerInstance2, so comparing either name against
		/// a value of 6 gives true.
		/// </summary>
		CscModuleServer2 = CscXDocServerInstance2,
		/// <summary>
		/// The explicit 8 lies one past CscXDocServerKBLearning (7), so this is the only member
		/// whose number no other member holds.
		/// </summary>
		cscXDocStatLastModification = 8,
		/// <summary>
		/// Value 5 now has three names: CscXDocServerInstance1, CscModuleServer1 and
		/// eXDocStatsMailroomServer.
		/// </summary>
		eXDocStatsMailroomServer = CscXDocServerInstance1,
		/// <summary>
		/// Value 6 likewise has three names: CscXDocServerInstance2, CscModuleServer2 and
		/// eXDocStatsMailroomServer2.
		/// </summary>
		eXDocStatsMailroomServer2 = CscXDocServerInstance2,
		/// <summary>
		/// The cscOem names map onto 0 through 4, Unknown through Verification. Parsing one of them
		/// yields the shared number, not a new one.
		/// </summary>
		cscOemNone = CscXDocModuleUnknown,
		/// <summary>
		/// cscOemCorrectionDocumentData is 1, equal to CscXDocCorrection.
		/// </summary>
		cscOemCorrectionDocumentData = CscXDocCorrection,
		/// <summary>
		/// cscOemValidationDocumentData is 2, equal to CscXDocValidation.
		/// </summary>
		cscOemValidationDocumentData = CscXDocValidation,
		/// <summary>
		/// cscOemDocumentReviewData is 3, equal to CscXDocDocumentReview.
		/// </summary>
		cscOemDocumentReviewData = CscXDocDocumentReview,
		/// <summary>
		/// cscOemVerificationDocumentData is 4, equal to CscXDocVerification. Together with Page
		/// below, that gives value 4 three names.
		/// </summary>
		cscOemVerificationDocumentData = CscXDocVerification,
		// The name under which verification (040) resets its statistics.
		Page = CscXDocVerification
	}
	// CscXDocNamedEntities
	[Guid("57E2441A-B577-4445-A296-C0FAE01E4587")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocNamedEntitiesClass : ICscXDocNamedEntities, CscXDocNamedEntities {
		// Void Append(CscXDocNamedEntity)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocNamedEntity pXDocNamedEntity);
		// Void Insert(Int32, CscXDocNamedEntity)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Insert([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscXDocNamedEntity pXDocNamedEntity);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Remove([In] int Index);
	}
	// CscXDocPage
	[Guid("65A5D2F8-5FBF-4259-9B26-C86162161245")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocPageClass : ICscXDocPage, CscXDocPage {
		// Void AddWord(CscXDocWord)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		public virtual extern void AddWord([MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);
		// Void AddLine(CscXDocLine)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		public virtual extern void AddLine([In, MarshalAs(UnmanagedType.Interface)] CscXDocLine pLine);
		// Void AddBox(CscXDocBox)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
		public virtual extern void AddBox([In, MarshalAs(UnmanagedType.Interface)] CscXDocBox pBox);
		// Void AddBarcode(CscXDocBarcode)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
		public virtual extern void AddBarcode([In, MarshalAs(UnmanagedType.Interface)] CscXDocBarcode pBarcode);
		// Void AddAnchorZone(CscXDocAnchorZone)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(26)]
		public virtual extern void AddAnchorZone([In, MarshalAs(UnmanagedType.Interface)] CscXDocAnchorZone pAnchorZone);
		// System.String ToHOcr()
		[MethodImpl(MethodImplOptions.InternalCall), DispId(32), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ToHOcr();
	}
	// CscXDocPages
	[Guid("D51BDE62-8D27-493C-9534-68FBC7DB4209")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocPagesClass : ICscXDocPages, CscXDocPages {
		// Void Append(CscXDocPage)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocPage pPage);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void Remove([In] int Index);
		// Void Insert(CscXDocPage, Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocPage pPage, [In] int Index);
	}
	// CscXDocParagraphs
	[Guid("268C904A-3D83-4FCC-92CC-073A416BEDFC")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscXDocParagraphsClass : ICscXDocParagraphs, CscXDocParagraphs {
		// Void Append(CscXDocParagraph)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocParagraph pParagraph);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Remove([In] int Index);
		// Void Insert(CscXDocParagraph, Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocParagraph pParagraph, [In] int Index);
	}
	// CscXDocPhrases
	[Guid("2683B6C3-CEB3-4735-AC5A-7C95B5B30144")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscXDocPhrasesClass : ICscXDocPhrases, CscXDocPhrases {
		// Void Append(CscXDocPhrase)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocPhrase pXDocPhrase);
		// Void Insert(Int32, CscXDocPhrase)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Insert([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscXDocPhrase pXDocPhrase);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Remove([In] int Index);
	}
	/// <summary>
	/// Unknown is 0, Script 1 and Processing 2, implicit from declaration order; the later members
	/// extend or alias this range.
	/// </summary>
	public enum CscXDocPropertyChangesSource {
		CscXDocPropertyChangesSourceUnknown,
		CscXDocPropertyChangesSourceScript,
		/// <summary>
		/// Processing is 2, the last implicit value; the explicit members below continue from 3.
		/// </summary>
		CscXDocPropertyChangesSourceProcessing,
		// Further names that callers use.
		cscXDocPropertyChangesSourceScript = CscXDocPropertyChangesSourceScript,
		/// <summary>
		/// The explicit 3 follows Processing (2) directly, so validation gets its own number rather
		/// than sharing one.
		/// </summary>
		cscXDocPropertyChangesSourceValidation = 3,
		/// <summary>
		/// Repair is 4, one past validation, and is the highest value in this enum.
		/// </summary>
		cscXDocPropertyChangesSourceRepair = 4
	}
	/// <summary>
	/// Unknown is 0, String 1, Bool 2 and PercentAsDouble 3 from declaration order; the
	/// lower-case-initial names reuse some of these and add 4 and 5.
	/// </summary>
	public enum CscXDocPropertyDataType {
		CscXDocPropertyDataTypeUnknown,
		CscXDocPropertyDataTypeString,
		CscXDocPropertyDataTypeBool,
		/// <summary>
		/// PercentAsDouble is 3 and has no alias; the explicit values below start just after it.
		/// </summary>
		CscXDocPropertyDataTypePercentAsDouble,
		// Further names that callers use.
		cscXDocPropertyDataTypeString = CscXDocPropertyDataTypeString,
		/// <summary>
		/// The alias equals 2, the same as CscXDocPropertyDataTypeBool.
		/// </summary>
		cscXDocPropertyDataTypeBool = CscXDocPropertyDataTypeBool,
		/// <summary>
		/// The explicit 4 is one past PercentAsDouble (3), so Ref takes a number no other member
		/// holds.
		/// </summary>
		cscXDocPropertyDataTypeRef = 4,
		/// <summary>
		/// Int is 5, the highest value here; neither Ref nor Int has a capitalised counterpart.
		/// </summary>
		cscXDocPropertyDataTypeInt = 5
	}
	// CscXDocRepresentation
	[Guid("97FBA294-16DB-43FE-90DC-C0A899BAEED8")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocRepresentationClass : ICscXDocRepresentation, CscXDocRepresentation {
		// Void AnalyzeLines()
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern void AnalyzeLines();
		// Void SortTextLines()
		[MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		public virtual extern void SortTextLines();
		// Void AnalyzeBlocks(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
		public virtual extern void AnalyzeBlocks([In] int BlockDistance);
		// Void AnalyzeWordGroups(BSTR, Boolean)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
		public virtual extern void AnalyzeWordGroups([In, MarshalAs(UnmanagedType.BStr)] string Combiners, [In] bool UseLines);
		// CscXDocParagraphs GetParagraphsInRect(Int32, Int32, Int32, Int32, Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(19)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocParagraphs GetParagraphsInRect([In] int PageIndex, [In] int Left, [In] int Top, [In] int Width, [In] int Height);
		// Void AnalyzeParagraphs(CscParagraphDetectionParams)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
		public virtual extern void AnalyzeParagraphs([In, MarshalAs(UnmanagedType.Interface)] CscParagraphDetectionParams pParagraphDetectionParams);
		// CscXDocTable AddNewTable(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(21)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocTable AddNewTable([In] int numberOfColumns);
		// CscXDocTable InsertNewTable(Int32, Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(24)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocTable InsertNewTable([In] int Index, [In] int numberOfColumns);
	}
	// CscXDocRepresentations
	[Guid("05998965-7BD9-41D6-BBCF-EB0516D2D2A5")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocRepresentationsClass : ICscXDocRepresentations, CscXDocRepresentations {
		// CscXDocRepresentation Create(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocRepresentation Create([In, MarshalAs(UnmanagedType.BStr)] string Name);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Remove([In] int Index);
		// CscXDocRepresentation get_ItemByName(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocRepresentation get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
		// Void CreateFromPDF(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public virtual extern void CreateFromPDF([In, MarshalAs(UnmanagedType.BStr)] string SeparationCharacters);
	}
	/// <summary>
	/// NoRotation is 0, Clockwise 1, Counterclockwise 2, Upsidedown 3 and Unknown 4. The numbers
	/// follow declaration order, not angle size.
	/// </summary>
	public enum CscXDocRotationTypeEnum {
		Csc_RT_NoRotation,
		Csc_RT_Clockwise,
		Csc_RT_Counterclockwise,
		Csc_RT_Upsidedown,
		/// <summary>
		/// Unknown is 4 and no degree-named alias maps to it, so a value of 4 has only this name.
		/// </summary>
		Csc_RT_Unknown,
		// Further names that callers use.
		CscXDocRotationDegrees0 = Csc_RT_NoRotation,
		/// <summary>
		/// Degrees90 is 1, the same number as Csc_RT_Clockwise.
		/// </summary>
		CscXDocRotationDegrees90 = Csc_RT_Clockwise,
		/// <summary>
		/// Degrees180 maps to Upsidedown, which is 3, while Degrees270 below maps to 2. The numbers
		/// therefore do not rise with the angle: multiplying by 90 turns Degrees180 (3) into 270
		/// and Degrees270 (2) into 180.
		/// </summary>
		CscXDocRotationDegrees180 = Csc_RT_Upsidedown,
		/// <summary>
		/// Degrees270 is 2, equal to Csc_RT_Counterclockwise, and so lower than Degrees180.
		/// </summary>
		CscXDocRotationDegrees270 = Csc_RT_Counterclockwise,
		/// <summary>
		/// The RotateTextRep names exist only for 90 and 270 degrees, mapping to 1 and 2; there is
		/// no 180 form.
		/// </summary>
		CscXDocRotateTextRep90Degree = Csc_RT_Clockwise,
		/// <summary>
		/// CscXDocRotateTextRep270Degree is 2, the same number as CscXDocRotationDegrees270.
		/// </summary>
		CscXDocRotateTextRep270Degree = Csc_RT_Counterclockwise,
		/// <summary>
		/// The eCscXDocRotationType names cover 90, 180 and 270 and map to 1, 3 and 2, matching the
		/// Degrees aliases above.
		/// </summary>
		eCscXDocRotationType90 = Csc_RT_Clockwise,
		/// <summary>
		/// eCscXDocRotationType180 is 3, equal to Csc_RT_Upsidedown, so value 3 has three names in
		/// all.
		/// </summary>
		eCscXDocRotationType180 = Csc_RT_Upsidedown,
		/// <summary>
		/// eCscXDocRotationType270 is 2; with the aliases above, value 2 now has four names.
		/// </summary>
		eCscXDocRotationType270 = Csc_RT_Counterclockwise,
		// Further names that the designer (119) uses.
		rt_Right = Csc_RT_Clockwise,
		/// <summary>
		/// rt_Left brings value 2 to five names in total, so Enum.GetName on 2 can return any one
		/// of them.
		/// </summary>
		rt_Left = Csc_RT_Counterclockwise
	}
	// CscXDocSubField
	[Guid("F80F1EC7-2479-44D9-A841-059167003AFC")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocSubFieldClass : ICscXDocSubField, CscXDocSubField {
		// Void CopyTo(CscXDocSubField)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(31)]
		public virtual extern void CopyTo([In, MarshalAs(UnmanagedType.Interface)] CscXDocSubField pXDocSubField);
	}
	// CscXDocSubFields
	[Guid("7D58C4FA-43B3-45E0-B441-8BE1EFC5E58B")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocSubFieldsClass : ICscXDocSubFields, CscXDocSubFields {
		// CscXDocSubField get_ItemByName(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocSubField get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
		// CscXDocSubField Create(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocSubField Create([In, MarshalAs(UnmanagedType.BStr)] string Name);
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public virtual extern void Remove([In] int Index);
		// Boolean get_Exists(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(6)]
		public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
		// Void Clear()
		[MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		public virtual extern void Clear();
	}
	// CscXDocTableCell
	[Guid("467B5EB6-F2D9-4980-BF34-B9941AD7D140")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocTableCellClass : ICscXDocTableCell, CscXDocTableCell {
		// Void AddWordData(CscXDocWord)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
		public virtual extern void AddWordData([In, MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);
		// Void CopyTo(CscXDocTableCell)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(29)]
		public virtual extern void CopyTo([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pXDocTableCell);
	}
	// CscXDocTableCellTemplate
	[Guid("E0CFFB2E-1D8A-4D79-BA8B-84D83F09CBD3")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocTableCellTemplateClass : ICscXDocTableCellTemplate, CscXDocTableCellTemplate {
		// Void CalcCellType(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
		public virtual extern void CalcCellType([In, MarshalAs(UnmanagedType.BStr)] string CellText);
		// Void CopyTo(CscXDocTableCellTemplate)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
		public virtual extern void CopyTo([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCellTemplate pXDocTableCellTemplate);
	}
	// CscXDocTableCellTemplates
	[Guid("F02D384D-64B7-475F-8339-69B56315EEF3")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocTableCellTemplatesClass : ICscXDocTableCellTemplates, CscXDocTableCellTemplates {
		// Void Append(CscXDocTableCellTemplate)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCellTemplate pCell);
		// Void Clear()
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public virtual extern void Clear();
		// Void Remove(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public virtual extern void Remove([In] int Index);
		// Boolean ItemExists(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		public virtual extern bool ItemExists([In] int GCID);
		// CscXDocTableCellTemplate get_ItemByGCID(Int32)
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocTableCellTemplate get_ItemByGCID([In] int GCID);
	}
	// CscXDocTableCells
	[Guid("3CD645F4-73EC-45FF-9098-26AB5AC3F47B")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocTableCellsClass : ICscXDocTableCells, CscXDocTableCells {
		// CscXDocTableCell get_ItemByName(BSTR)
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocTableCell get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
	}
}
