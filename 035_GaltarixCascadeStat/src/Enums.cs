using System;
using System.Runtime.InteropServices;
namespace Galtarix.Cascade.Stat
{
// CscADSClassificationMode
public enum CscADSClassificationMode
    { 
    /// <summary>
    /// Member values cross the COM boundary as plain integers, so each number here must stay as it
    /// is; renaming a member is harmless, renumbering is not.
    /// </summary>
    CscADSClsModeKeepResult = 0x00000000,     // keep result and go directly to next ADS level
    CscADSClsModeDoSubTreeCls = 0x00000001,   // keep result and do Classification on child nodes
    CscADSClsModeRerunCls = 0x00000002,       // re-run Classification for this sub tree
    } // typedef enum

// CscAnchorType
public enum CscAnchorType
    {
    // regular anchor-types
    CscATNone = 0,
    /// <summary>
    /// CscATNone is 0, so a default-initialized anchor type reads as none. The regular types run 1
    /// to 13, values 14 to 49 are unused, and text anchors sit at 50.
    /// </summary>
    CscATHorizontalLine = 1,
    CscATVerticalLine = 2,
    CscATCornerUpperLeft = 3,
    CscATCornerLowerLeft = 4,
    CscATCornerUpperRight = 5,
    CscATCornerLowerRight = 6,
    CscATCross = 7,
    CscATTLeft = 8,
    CscATTUpper = 9,
    CscATTLower = 10,
    CscATTRight = 11,
    CscATBox = 12,
    CscATBlob = 13,
    // Cell templates too can be used as anchors
    CscATText = 50,
    } // typedef enum

// CscAssociativeSearchDatabaseImportType
public enum CscAssociativeSearchDatabaseImportType
	{
	CscImportTypeFileBased = 0,
	CscImportTypeOdbc = 1,
	} // typedef enum

// CscAutoNavMode
public enum CscAutoNavMode
    {
    Legacy = 0,
    Default = 1,
    } // typedef enum

// CscAutoRotation
public enum CscAutoRotation
{
	CscAutoRotationByOCR = 0,
	CscAutoRotationByDocumentClassifier = 1,
	CscAutoRotationBySeparation = 2,
} // typedef enum

// CscBatchCloseMode
public enum CscBatchCloseMode
    {
    CscBatchCloseFinal          = 0,
    CscBatchCloseSuspend        = 1,
    CscBatchCloseError          = 2,
    CscBatchCloseChild          = 3,
    CscBatchCloseParent         = 4
    } // typedef enum

// CscCDocSourceFileType
public enum CscCDocSourceFileType
	{
	CscCDocSourceFileTypeUnknown	= 0,
	CscCDocSourceFileTypeImage		= 1,
	CscCDocSourceFileTypePDF		= 2,
	CscCDocSourceFileTypeText		= 3
	} // typedef enum

// CscCareVersion
public enum CscCareVersion
    {
    /// <summary>
    /// There is no member for 0, so default(CscCareVersion) names no version and must be set
    /// explicitly.
    /// </summary>
    eCARE_1 = 1,
    eCARE_2 =2
    } // typedef enum

// CscCellTemplateKind
public enum CscCellTemplateKind
    {
    CscCTTNormal    = 0x00000000,  // regular Cell Template
    CscCCTTAnchor   = 0x00000001   // Cell Template used as anchor
    } // typedef enum

// CscCellTemplateType
public enum CscCellTemplateType
    {
    CscCTNumeric    = 0x00000000,  // numeric characters only
    CscCTText       = 0x00000001,  // alpha characters only
    CscCTMixed      = 0x00000002,  // mixed, numerics alpha characters
    CscCTUnknown    = 0x00000003,  // result of operation is unknown
    CscCTAny        = 0x00000004   // Cell template that doesn't care whether content is text or numeric
    } // typedef enum

// CscClassDepth
[TypeLibType(TypeLibTypeFlags.FHidden)]
public enum CscClassDepth 
	{ 
	/// <summary>
	/// The FHidden type-library flag only hides this enum from type-library browsers; it stays
	/// usable from .NET and COM.
	/// </summary>
	All               = 0, 
	ClassOnly         = 1,  
	PropertiesOnly    = 2
	} // typedef enum	


// CscClassifierLoadLocation
public enum CscClassifierLoadLocation
    {
    /// <summary>Load the resource from the project path</summary>
    FromProjectPath = 0,
    /// <summary>Load the resource from DynamicDataPath plus OCRLabDataSubPath and fall back to Resources</summary>
    FromOLPathWithFallback = 1,
    /// <summary>Load the resource from DynamicDataPath plus OCRLabDataSubPath but don't fall back to the project path</summary>
    FromOLPathWithoutFallback = 2
    }

// CscColorImageTreatment
public enum CscColorImageTreatment
	 { 
	 CscCITBinarize =  0, 
	 CscCITProcess  =  1,  
	 CscCITIgnore	=  2
	} // typedef enum	

// CscComboboxFillStyle
public enum CscComboboxFillStyle
	{
	/// <summary>
	/// The combo box content is static and assigned at design time.
	/// </summary>
	CscComboboxFillStyleFixedList		   = 0,

	/// <summary>
	/// Combo box list content is fed by a script function.
	/// </summary>
	/// <remarks>Only the values are used, the display assignment is still done from the underlying validation item.
	/// </remarks>
	CscComboboxFillStyleFillInScript	   = 1,

	/// <summary>
	/// Combo box list is fed by a Cascade dictionary. (Note: as of Verifier version 4.0 only).
	/// </summary>
	CscComboboxFillStyleDictionary		   = 2
	}

// CscContentClassificationType
public enum CscContentClassificationType
	 { 
	 /// <summary>
	 /// Here CscContentClsNoPage is 3, while CscLayoutClsNoPage is 2, so values of the content and
	 /// layout enums cannot be cast into each other.
	 /// </summary>
	 CscContentClsOnlyFirstPage =  0, 
	 CscContentClsEachPage      =  1, 
	 CscContentClsAllPagesAtOnce=  2,
	 CscContentClsNoPage        =  3
	} // typedef enum	

// CscContentTrainingType
public enum CscContentTrainingType
	{
	CscContentTrainingFirstPage =  0, 
	CscContentTrainingAllPages  =  1
	} // typedef enum	

// CscCorrectionLoadOrder
public enum CscCorrectionLoadOrder
    {
    CscByDoc = 0,
    CscByField = 1,
    CscUnordered = 2
    }

// CscCorrectionMode
public enum CscCorrectionMode
    {
    CscSingleKey = 0,
    CscFullKey = 1,
    CscCharacter = 2,
    CscProportion = 3
    }

// CscDBLookupConnectionType
public enum CscDBLookupConnectionType
    {
    CscDBLookupNone             = 0,
    CscDBLookupAlternatives     = 1,
    CscDBLookupFuzzy            = 2,
    CscDBLookupSQL              = 3,
    CscDBLookupAssociateSearch  = 4
    } // typedef enum

// CscDatabaseFieldType
public enum CscDatabaseFieldType
	{
	CscDatabaseFieldTypeDefault			= 0,
	CscDatabaseFieldTypeDate			= 1,
	CscDatabaseFieldTypeNotOnDocument	= 2
	} // typedef enum	

/// <summary>
/// CscFUZZYType and CscFUZZYLocalType share the value 0. A switch can carry a case for only one of
/// them, and ToString on 0 may return either name.
/// </summary>
public enum CscDatabaseType
    {
    CscFUZZYType             = 0, // CscFUZZYLocalType
    CscFUZZYLocalType        = 0, // CscFUZZYType
    CscSQLType               = 1,
    CscFUZZYRemoteType       = 2,
    CscUndefinedType         = 3, // don't worry about the db type. It is already created
    CscAssociativeSearchType = 4
    } // typedef enum	

// CscDefaultAreaPage
public enum CscDefaultAreaPage
	{
	CscDefaultAreaFirstPage  = 0,
	CscDefaultAreaLastPage   = 1,
	CscDefaultAreaSecondPage = 2,
	CscDefaultAreaNone       = 3
	} // typedef enum

// CscDocSeparationType
public enum CscDocSeparationType
	{
	CscDocSepTypeFirstPage  = 0,
	CscDocSepTypeMiddlePage = 1,
	CscDocSepTypeLastPage   = 2,
	CscDocSepTypeIgnore     = 3
	} // typedef enum	

// CscExtractionFieldType
public enum CscExtractionFieldType
	{
	// the missing fields are defined in order to keep the exact compatibility with Cascade 3.1
	CscFieldTypeEmpty           = 0,
    CscFieldTypeSimpleField     = 1,
	CscFieldTypeFieldGroup      = 2,
	CscFieldTypeTable           = 3

	} // typedef enum	

// CscFieldFormat
public enum CscFieldFormat
	{
	CscFieldFormatUnknown       = 0,
	CscFieldFormatDate	        = 1,
	CscFieldFormatAmount        = 2,
	CscFieldFormatNumChars      = 3,
	CscFieldFormatAlphaChars    = 4,
	CscFieldFormatAlphaNumChars = 5
	} // typedef enum	

// CscFileTypes
public enum CscFileTypes
	{
	/// <summary>
	/// Only the first member has an explicit value and the rest count on from it (CscAscii = 1,
	/// CscTiff = 2, CscPDF = 3), so inserting a member shifts every later number.
	/// </summary>
	CscMSWord = 0,
	CscAscii,
	CscTiff,
	CscPDF
	} // typedef enum	


// CscFolderFieldsValidationSeparatorStyle
public enum CscFolderFieldsValidationSeparatorStyle
	{
	// no preference
	None		  = 0,

	// a horizontal bar with a title is displayed above each box.
	HorizontalBar = 1,

	// a (sub-) area with a background is displayed. Becomes visible if the IV fields are 
	// anchored. As of now, Background CanNOT be used with fields that are not anchored.
	Background	  = 2
	} // typedef enum


// CscGlobalColumnIDs
public enum CscGlobalColumnIDs
	{
	/// <summary>
	/// Column IDs are not contiguous: 0 to 11, then 10000, 15000, 15001 and 16000. They cannot be
	/// used as array indexes or checked against a single range.
	/// </summary>
	CscGCIDPosition                 =   0, // Position
	CscGCIDQuantity                 =   1, // Quantity
	CscGCIDDescription              =   2, // Description
	CscGCIDUnitPrice                =   3, // Unit Price
	CscGCIDTotalPrice               =   4, // Total Price
	CscGCIDDiscount                 =   5, // Discount
	CscGCIDUnitMeasure              =   6, // UnitMeasure
	CscGCIDArticleCode              =   7, // Article Code
	CscGCIDSupplierArticleCode      =   8, // Supplier's Article Code
	CscGCIDOrderNumber              =   9, // Order Number
	CscGCIDDeliveryNoteNumber       =  10, // Delivery Note Number
	CscGCIDTax                      =  11, // Tax
	CscGCIDPOItemNumber             =  10000, // PO Item Number
	CscGCIDTaxAmount                =  15000, // Tax Amount
	CscGCIDDiscountAmount           =  15001, // Discount Amount
	CscGCIDMatchRemark              = 16000 // Match remark
	} // typedef enum	

// CscGroupBehaviour - describe if and under what circumstances a group box should open automatically
public enum CscGroupBehaviour
	{
	CscGroupBehaviourAlwaysOpen     = 0,	// group box always opens automatically
	CscGroupBehaviourAlwaysClosed   = 1,	// group box always closes - this relates to the topmost group box that cannot be closed otherwise
	CscGroupBehaviourOpenWhenInvalid= 2,	// group box opens automatically if one or more fields are invalid only
	CscGroupBehaviourOpenWhenFilled = 3		// group box opens if one fiels contain content - fix for CAM-1211
	} // typedef enum

// CscImageColorFormat
public enum CscImageColorFormat
	{
	/// <summary>
	/// Each value is a distinct single bit (1, 2, 4, 8, 16, 32). There is no 0 member, so
	/// default(CscImageColorFormat) names no format.
	/// </summary>
	CscImgColFormatBinary   = 1,
	CscImgColFormatGray4	= 2,
	CscImgColFormatGray8	= 4,
	CscImgColFormatGray16   = 8,
	CscImgColFormatRGB24	= 16,
	CscImgColFormatYCBCR    = 32 // only support for reading, e.g. JPEG-files with an ID/APP marker 601/UXGA
	} // typedef enum	 

// CscImageFileFormat
public enum CscImageFileFormat
	{
	// NOTE: order of enum values may NOT be changed! Cas1-Cse5 has these values hard coded and they are
	// also used e.g. in the project XML files (incl. Ncr format version 4).
	CscImgFileFormatUnknown			  = 0x00000000,   // Unknown or not specified format
	/// <summary>
	/// CscImgFileFormatDefault shares 0 with CscImgFileFormatUnknown; the two compare equal and
	/// ToString on 0 may return either name.
	/// </summary>
	CscImgFileFormatDefault			  = 0x00000000,
	CscImgFileFormatTIFFUncompressed  = 0x00000001,   // only supported for writing
	CscImgFileFormatTIFFFaxG3         = 0x00000002,   // only binary images
	CscImgFileFormatTIFFFaxG4         = 0x00000003,   // only binary images
	CscImgFileFormatTIFFRLE           = 0x00000004,   // only binary images
	CscImgFileFormatTIFFLZW           = 0x00000005,   // only images with up to 8-bits per channel
	CscImgFileFormatTIFFOJPG		  = 0x00000006,   // old version of JPEG compression
	CscImgFileFormatTIFFJPG			  = 0x00000007,   // JPEG compression
	CscImgFileFormatTIFFPACKBITS	  = 0x00000008,   // Packbits compression: only qualified for binary images
	CscImgFileFormatBMP				  = 0x00000009,   // BMP
	CscImgFileFormatJPG				  = 0x0000000A,   // JPEG
	CscImgFileFormatPCX				  = 0x0000000B,   // PCX
	CscImgFileFormatCALS			  = 0x0000000C,   // CALS
	CscImgFileFormatPNG				  = 0x0000000D,   // PNG
	CscImgFileFormatPDF				  = 0x0000000E,   // PDF, only for images, not for PDF files which contain text only!
	CscImgFileFormatGIF				  = 0x0000000f,	  // GIF
	CscImgFileFormatDCX				  = 0x00000010	  // DCX
	} // typedef enum	 

// CscInitializationState
public enum CscInitializationState 
    {
    CscUninitialized        = 0,    /// The controller has not been initialized yet.
    CscSuccess              = 1,    /// The controller is initialized.
    CscFaulted              = 2,    /// The controller encountered an error while initializing.
    CscDisabled             = 3,    /// The controller is disabled and therefore not initialize.
    } // typedef enum

// CscInteractiveMode
public enum CscInteractiveMode
{
	/// <summary> Interface switched off </summary>
	CscIMNone			= 0,
	/// <summary> Validation and Verification both displayed </summary>
	CscIMValidation		= 1, 
	/// <summary> Only verification of one xml-file on (WinForms user interface) </summary>
	CscIMVerification		= 2,
	/// <summary> Only correction </summary>
	CscIMCorrection		= 3,
	/// <summary> Only document review (WinForms user interface) </summary>
	CscIMDocumentReview	    = CscIMCorrection+1
} // typedef enum

// CscLayoutClassificatonType
public enum CscLayoutClassificatonType
	 { 
	 /// <summary>
	 /// Here CscLayoutClsNoPage is 2, one less than the content enum's CscContentClsNoPage.
	 /// </summary>
	 CscLayoutClsOnlyFirstPage  = 0, 
	 CscLayoutClsEachPage       = 1, 
	 CscLayoutClsNoPage         = 2
	} // typedef enum	

// CscLoadOptions
public enum CscLoadOptions
    {
    /// <summary>
    /// Bit flags combined with OR, e.g. WithClassifier | WithLocator = 0x03. CscLoadOptionsBase is
    /// 0, so it adds nothing to a combination and (options &amp; CscLoadOptionsBase) is always
    /// zero. CscLoadOptionsAll is -1, every bit set, including bits no member names. The enum has
    /// no [Flags] attribute, so ToString on a combination yields only the number.
    /// </summary>
    CscLoadOptionsBase                      = 0x00000000, // always load base project definition (without dependent classifiers & locators)
    CscLoadOptionsWithClassifier            = 0x00000001, // always load document classifier as well
    CscLoadOptionsWithLocator               = 0x00000002, // always load locator as well
    CscLoadOptionsWithRecogProfilesPage     = 0x00000004, // always load image recognition column page profiles as well
    CscLoadOptionsWithRecogProfilesZone     = 0x00000008, // always load image recognition column zone profiles as well
    CscLoadOptionsWithImageCleanupProfiles  = 0x00000010, // always load image cleanup profiles as well
    CscLoadOptionsWithLocatorForValidationScript = 0x00000020, // always load locator as well when loading the validation scripts
    CscLoadOptionsWithKnowledgeBases        = 0x00000040, // always load knowledge base (only for Omnipage OCR used)
    CscLoadOptionsWithConnectionCheck       = 0x00000080, // always establish database connection to ensure connection is valid
    CscLoadOptionsWithProjectValidate       = 0x00000100,
    CscLoadOptionsAll                       = -1
    } // typedef enum

// CscLocatorRegionBackgroundType
public enum CscLocatorRegionBackgroundType
    {
    CscLocRegionBackgroundAllow    = 0,    // Region must have a white background
    CscLocRegionBackgroundDeny     = 1
    } // typedef enum

// CscLocatorRegionUnit
public enum CscLocatorRegionUnitPercent
    {
    /// <summary>
    /// One bit per coordinate given in percent, e.g. Left | Width = 0x05.
    /// CscLocRegionUnitPercentAll is 0xFF and sets bits beyond the four named ones, so a
    /// combination of all four (0x0F) is not equal to All.
    /// </summary>
    CscLocRegionUnitPercentNone    = 0,
    CscLocRegionUnitPercentLeft    = 0x01,
    CscLocRegionUnitPercentTop     = 0x02,
    CscLocRegionUnitPercentWidth   = 0x04,
    CscLocRegionUnitPercentHeight  = 0x08,
    CscLocRegionUnitPercentAll     = 0xFF
    } // typedef enum

// CscOperatorType
public enum CscOperatorType
	{
	/// <summary>
	/// Starts at 1: default(CscOperatorType) is 0 and matches no operator.
	/// </summary>
	CscEqual		= 1,
	CscNotEqual	    = 2,
	CscGreaterThan  = 3,
	CscLessThan	    = 4,
	CscGreaterEqual = 5,
	CscLessEqual    = 6,
	CscLessGreater  = 7,
	CscLike         = 8
	} // typedef enum	

// CscPhotometricInterpretation
public enum CscPhotometricInterpretation
	{
	CscPhotometricMinIsWhite  = 0,
	CscPhotometricMinIsBlack  = 1,
	CscPhotometricRGB		  = 2,
	CscPhotometricPALETTE     = 3,
	/// <summary>
	/// Values 4 and 5 have no member; CscPhotometricYCBCR is 6.
	/// </summary>
	CscPhotometricYCBCR       = 6
	} // typedef enum	 

// CscPlanarConfig
public enum CscPlanarConfig
	{
	/// <summary>
	/// Starts at 1: default(CscPlanarConfig) is 0 and names no configuration.
	/// </summary>
	CscPlanarConfigContig   = 1,
	CscPlanarConfigSeparate = 2
	} // typedef enum	 

// CscProjectWarningType
public enum CscProjectWarningType
	{
	CscProjectWarningUpgrade = 0,		// upgrade to a newer version
	CscProjectWarningMisc    = 1,        // path changes and other unclassified issues
	CscProjectLoadErrors     = 2
	} // typedef enum	

// CscQueryEvalMode
public enum CscQueryEvalMode
	{
	CscEvalMatchBoth	 = 0,
	CscEvalMatchQuery	 = 1,
	CscEvalMatchRecord  = 2
	} // typedef enum	

// CscQueryWeighEval
public enum CscQueryWeighEval
	{
	CscWeightEvalUniform		= 0,
	CscWeightEvalSlen			= 1,	// Term length
	CscWeightEvalSlenFreq		= 2,	// Term length and frequency
	CscWeightEvalUserDef		= 3,	// Based on Expression
	CscWeightEvalDatabase		= 4		// Based on Cascade database field
	} // typedef enum	

/// <summary>
/// eDBAny is 0xFF and so includes both the validation (0x01) and extraction (0x02) bits; a check
/// with bitwise AND accepts eDBAny where an equality check does not.
/// </summary>
public enum CscRemoteFuzzyDBMode
	{
    eDBValidation   = 0x01,
    eDBExtraction   = 0x02,
    eDBAny          = 0xFF
	} // typedef enum	

// CscResultCombination
[TypeLibType(TypeLibTypeFlags.FHidden)]
public enum CscResultCombination
{
	CscResCombMaxValue		= 0,
	CscResCombAvgValue		= 1
} // typedef enum	

// CscResultMatrixExceptionStatus
// This enumeration defines a additional state Cascade results of type Starting from version 9.0 Cascade can have all possible values, i.e. no status. Instead of actually modifying the values, an additional enum is defiend that contains these new values
public enum CscResultMatrixExceptionStatus
{
	/// <summary>
	/// There is no 0 member. default(CscResultMatrixExceptionStatus) is 0 and names no status; "no
	/// exception" is -1.
	/// </summary>
	CscResultMatrixExceptionNone			= -1,	// no exception
	CscResultMatrixExceptionValid			= 1,	// result is valid / classified
	CscResultMatrixExceptionUnclassified	= 2
} // typedef enum	


// CscResultType
public enum CscResultType
	{
	/// <summary>
	/// Bit flags: one result can carry several, e.g. FinalResult | Weighted = 0x03. The
	/// page-position bits start at 0x1000. CscResultTypeUnknown is 0 and cannot be detected with a
	/// bitwise AND.
	/// </summary>
	CscResultTypeUnknown           = 0x00000000,
	CscResultTypeFinalResult       = 0x00000001,
	CscResultTypeWeighted          = 0x00000002,
	CscResultTypeLocalNo           = 0x00000004,
	CscResultTypeLocalYes          = 0x00000008,
	CscResultTypeLocalValid        = 0x00000010,
	CscResultTypeRedirected        = 0x00000020,
	CscResultTypeDefault           = 0x00000040,
	CscResultTypePropagatedNo      = 0x00000080,
	CscResultTypeSubtree           = 0x00000100,
	CscResultTypeParentRepChilds   = 0x00000200,
	CscResultTypeChildOverrulesParent = 0x00000400,
	CscResultTypeReclassification  = 0x00000800,
	CscResultTypeFirstPage			= 0x00001000,
	CscResultTypeMiddlePage			= 0x00002000,
	CscResultTypeLastPage			= 0x00004000
	} // typedef enum	

// CscRotationInfo 
public enum CscRotationInfo
    {
	CscImgRotation0              = 0,
	CscImgRotation90Right        = 1,
	CscImgRotation90Left         = 2,
	CscImgRotation180            = 3
	} // typedef enum

public enum CscRoundingMode
	{
	CscRoundingMode001 = 0,
	CscRoundingMode005 = 1,
	CscRoundingMode010 = 2,
	CscRoundingMode050 = 3,
	CscRoundingMode100 = 4
	}

// CscSQLCNType
public enum CscSQLCNType
	{
	CscMSSQL	= 0,
	CscODBC		= 1,
	CscOracle   = 2
	} // typedef enum	

// CscSQLFieldType
public enum CscSQLFieldType
	{
		/// <summary>
		/// Only the first member is explicit; the rest count on from -1, so CscSQLString = 0,
		/// CscSQLDate = 1, CscSQLBool = 2, CscSQLNumeric = 3. default(CscSQLFieldType) is therefore
		/// CscSQLString, not CscSQLUnkown.
		/// </summary>
		CscSQLUnkown	= -1,
		CscSQLString,
		CscSQLDate,
		CscSQLBool,
		CscSQLNumeric
	} // typedef enum

public enum CscScriptExecutionMode
	{
	CscScriptModeUnknown = 0,
	CscScriptModeServer = 1,
	CscScriptModeValidation = 2,
	CscScriptModeServerDesign = 3,
	CscScriptModeValidationDesign = 4,
	CscScriptModeVerification = 5,
	CscScriptModeVerificationDesign = 6,
	CscScriptModeDocumentReview = 7,
	CscScriptModeCorrection = 8
	} // typedef enum


public enum CscScriptExecutionModuleType
	{
	CscScriptModuleTypeThinClient = 0,	//(Java Script and Visual Basic script)   -->   ThinClient
	CscScriptModuleTypeRichClient = 1		//(NetTool/C# script)                      -->   RichClient
	} // typedef enum

public enum CscScriptStructureMethodEventType
    {
	CscScriptStructureMethodEventTypeDocument = 0,
	CscScriptStructureMethodEventTypeFolder = 1
	} // typedef enum

// CscStartingZoomMode
public enum CscStartingZoomMode
	{
	CSCStartingFitToWidth = 0,
	CSCStartingBestFit    = 1,
	CSCStartingZoomToFPTL = 2,
	CSCStartingZoomToFPTR = 3,
	CSCStartingZoomToFPBL = 4,
	CSCStartingZoomToFPBR = 5
	} // typedef enum

// CscStgControlOptions
public enum CscStgControlOptions
	{
	CscStgCtrlTIFFCloseFile          = 1,
	CscStgCtrlTIFFKeepFileOpen       = 2,
	CscStgCtrlTIFFGetPageCount       = 3,
	/// <summary>
	/// FHidden only hides this member from type-library browsers; the value 4 can still be passed.
	/// </summary>
	[TypeLibVar(TypeLibVarFlags.FHidden)]
	CscStgCtrlTIFFSetNextPageOffset  = 4,
	CscStgCtrlTIFFKeepExistingPages  = 5,
	CscStgCtrlTIFFColorType          = 6
	} // typedef enum

// CscTaxModel
public enum CscTaxModel
	{
	CscTaxModelVAT            = 0,
	CscTaxModelSalesAndUseTax = 1
	} // typedef enum

// Unprocessed pages are not shown anymore (Jobs 8 default) - 
// for old mechanism use CscUClsPagesAlwaysAttach
public enum CscUnclassifiedPagesTreatment
     {
	 CscUClsPagesAlwaysAttach             = 0,	 // unclassified pages always stay on the document independent of the next page
	 CscUClsPagesAlwaysNewDoc             = 1,	 // unclassified pages are now separated (new document is started) on each unclassified pages
	 CscUClsPagesNewDocIfFirstUnclassified= 2	 // unclassified pages are separated if first page is unclassified
	} // typedef enum	

// CscValidationButtonSearchMode
public enum CscValidationButtonSearchMode
	{
	CscValidationButtonSearchAllColumns		= 0,	// search is carried out by using the contents of all columns as key
	CscValidationButtonSearchPerColumn		= 1		// search is done per column, i.e current column determines the search key
	} // typedef enum	

// CscValidationButtonType
public enum CscValidationButtonType
	{
	CscValidationButtonStandard		= 0,
	CscValidationButtonDBLookup		= 1
	} //typedef enum

// CscValidationButtonWildcard
public enum CscValidationButtonWildcard
	{
	CscValidationButtonWildcardNone			= 0,	// search is carried out by using the field content
	CscValidationButtonWildcardStart		= 1,	// replace first part with wildcard
	CscValidationButtonWildcardEnd			= 2,	// replace last part with wildcard
	CscValidationButtonWildcardStartEnd		= 3		// replace beginning and end with wildcards
	} // typedef enum

// CscValidationTableColumnStyle
public enum CscValidationTableColumnStyle
	{
	/// <summary>
	/// The default type is alpha-numeric.
	/// </summary>
	CscValidationTableColumnStyleStandard			= 0,

	/// <summary>
	/// For columns of this type checkboxes are presented to the operator, who is able to check or uncheck them. 
	/// The value is stored as a Boolean. (Note: as of Verifier version 4.0 only).
	/// </summary>
	CscValidationTableColumnStyleCheckbox		= 1,

	/// <summary>
	/// For columns of this type a combo box appears. The content of the combo box depends on the combo box style.
	/// (Note: as of Verifier version 4.0 only).
	/// </summary>
	CscValidationTableColumnStyleCombobox		= 2,
	} // typedef enum

// CscValidationFieldStyle
public enum CscValidationFieldStyle
	{
	/// <summary>
	/// The default type is alpha-numeric.
	/// </summary>
	CscValidationFieldStyleStandard			= 0,

	/// <summary>
	/// The field appears as a checkbox, which the operator can check or uncheck. The value is stored as a Boolean.
	/// (Note: as of Verifier version 4.0 only).
	/// </summary>
	CscValidationFieldStyleCheckbox		= 1,

	/// <summary>
	/// The field appears as a combobox. The combobox content depends on the combo box type.
	/// (Note: as of Verifier version 4.0 only).
	/// </summary>
	CscValidationFieldStyleCombo		= 2
	} // typedef enum

// CscVerificationMode
public enum CscVerificationMode	{ 
	/// <summary>
	/// CscNotShown is -1, so default(CscVerificationMode) is CscConfirm, not CscNotShown.
	/// </summary>
	CscNotShown                = -1,
	CscConfirm                 =  0,
	CscDoubleKeying            =  1,
	CscOnlyShown               =  2,
	CscDoubleKeyingBlind       =  3,
	CscConfirmWithoutChange    =  4  // same as confirm, but does not allow to change the field content during verification 
	} // typedef enum

// CscValidationItemOwnerType
public enum CscValidationItemOwnerType 
	{ 
	CscValidationItemOwnerTypeXDoc		= 0,
	CscValidationItemOwnerTypeXFolder	= 1
} // typedef enum


// CscViewLearnsetManagement
public enum CscViewLearnsetManagement
	{
	CscEmpty = 0,
	CscCopy  = 1,
	CscReference = 2,
	CscShared = 3
	} // typedef enum

// CscXDocAlternativeSource specifies the unknown alternative type 
public enum CscXDocAlternativeSource	
	{
	CscASRulesBased  = 0,
	CscASSpecific    = 1,
	CscASGeneric     = 2,
	CscASDatabase    = 3
	};
}
