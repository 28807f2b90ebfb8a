/*
 * Declares a COM-imported document review class and a set of integer enumerations for anchors,
 * cell templates, image color and file formats, source file types, extraction field types, file
 * types and interactive modes. The class's one shown method has no managed body: the runtime
 * supplies it and binds it through its dispatch ID. Many enumerations add alias members that reuse
 * another member's value. Those names compare equal and convert to the same integer, and
 * Enum.ToString on such a value returns one of the matching names, not necessarily the one written
 * in source.
 */
namespace Galtarix.Cascade.XDoc {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [GuidAttribute("B58F57F9-4AE9-45D4-B23D-93C03D00FD1B")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComImportAttribute()]
    public partial class CscDocumentReviewClass : CscDocumentReview, ICscDocumentReview {
        
        /// <summary>
        /// Dispatch ID 6 identifies this member to the COM object. ErrorMessage is passed to the
        /// object as a BSTR.
        /// </summary>
        [DispIdAttribute(6)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void MarkDocumentAsFailed([MarshalAs(UnmanagedType.BStr)] [InAttribute()] string ErrorMessage, [InAttribute()] bool AllowConfirm);
    }
    
    /// <summary>
    /// Anchor shapes numbered 0 to 13 in a row, with text placed apart at 50.
    /// </summary>
    public enum CscAnchorType {
        
        CscATNone = 0,
        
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
        
        /// <summary>
        /// Values 14 to 49 have no name, so a range check cannot treat 0 to 50 as one contiguous
        /// block of defined anchors.
        /// </summary>
        CscATText = 50,
    }
    
    public enum CscCellTemplateType {
        
        CscCTNumeric = 0,
        
        CscCTText = 1,
        
        CscCTMixed = 2,
        
        CscCTUnknown = 3,
        
        CscCTAny = 4,
    }
    
    /// <summary>
    /// Writein takes 2, the next value after the two declared kinds.
    /// </summary>
    public enum CscCellTemplateKind {
        
        CscCTTNormal = 0,
        
        CscCCTTAnchor = 1,
        // Further names that callers use.
        CellTmplt_Type_Writein = 2
    }
    
    /// <summary>
    /// The values are powers of two from 1 to 32, but the enum has no Flags attribute. A bitwise
    /// combination such as 1 | 4 = 5 is therefore an unnamed value.
    /// </summary>
    public enum CscImageColorFormat {
        
        CscImgColFormatBinary = 1,
        
        CscImgColFormatGray4 = 2,
        
        CscImgColFormatGray8 = 4,
        
        CscImgColFormatGray16 = 8,
        
        CscImgColFormatRGB24 = 16,
        
        CscImgColFormatYCBCR = 32,
        // Further names that callers use.
        A2iACF_BINARY = CscImgColFormatBinary,
        eImageColorFormatBilevel = CscImgColFormatBinary,
        /// <summary>
        /// Grayscale and 8bitPalletized both equal Gray8, which is 4. A switch cannot list both as
        /// separate case labels, because the compiler rejects duplicate case values.
        /// </summary>
        eImageColorFormatGrayscale = CscImgColFormatGray8,
        eImageColorFormat8bitPalletized = CscImgColFormatGray8
    }
    
    /// <summary>
    /// Unknown and Default are both 0, so default(CscImageFileFormat) matches both names, as well
    /// as the later aliases that map to 0.
    /// </summary>
    public enum CscImageFileFormat {
        
        CscImgFileFormatUnknown = 0,
        
        CscImgFileFormatDefault = 0,
        
        CscImgFileFormatTIFFUncompressed = 1,
        
        CscImgFileFormatTIFFFaxG3 = 2,
        
        CscImgFileFormatTIFFFaxG4 = 3,
        
        CscImgFileFormatTIFFRLE = 4,
        
        CscImgFileFormatTIFFLZW = 5,
        
        CscImgFileFormatTIFFOJPG = 6,
        
        CscImgFileFormatTIFFJPG = 7,
        
        CscImgFileFormatTIFFPACKBITS = 8,
        
        CscImgFileFormatBMP = 9,
        
        CscImgFileFormatJPG = 10,
        
        CscImgFileFormatPCX = 11,
        
        CscImgFileFormatCALS = 12,
        
        CscImgFileFormatPNG = 13,
        
        CscImgFileFormatPDF = 14,
        
        CscImgFileFormatGIF = 15,
        
        CscImgFileFormatDCX = 16,
        // Further names that callers use.
        CI_TIFF = CscImgFileFormatTIFFFaxG4,
        /// <summary>
        /// Most TIFF aliases, including the single-page and multi-page pairs, collapse to Fax G4
        /// (3). Code that needs the page mode cannot recover it from these values.
        /// </summary>
        CiffTIFF = CscImgFileFormatTIFFFaxG4,
        CSC_IMAGE_FILE_FORMAT_TIFF = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFBE_Singlepage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFBE_MultiPage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFLE_Singlepage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFLE_MultiPage = CscImgFileFormatTIFFFaxG4,
        /// <summary>
        /// The LZW single-page and multi-page names both equal 5, and the JPEG pair below both
        /// equal 7.
        /// </summary>
        CSC_IFF_TIFF_LZW_Singlepage = CscImgFileFormatTIFFLZW,
        CSC_IFF_TIFF_LZW_MultiPage = CscImgFileFormatTIFFLZW,
        CSC_IFF_TIFF_JPEG_Singlepage = CscImgFileFormatTIFFJPG,
        CSC_IFF_TIFF_JPEG_MultiPage = CscImgFileFormatTIFFJPG,
        CICF_TIFF = CscImgFileFormatTIFFFaxG4,
        CICF_AUTO_DETECT = CscImgFileFormatUnknown,
        eCscImageFileFormatTIFF_UNCOMPRESSED = CscImgFileFormatTIFFUncompressed,
        eCscImageFileFormatTIFF_GROUP4 = CscImgFileFormatTIFFFaxG4,
        eCscImageFileFormatTIFF_LZW = CscImgFileFormatTIFFLZW,
        CIFF_TIF_G4 = CscImgFileFormatTIFFFaxG4,
        CscImageFileFormatTIFFG4 = CscImgFileFormatTIFFFaxG4,
        CscImageFileFormatBMP = CscImgFileFormatBMP,
        cscIFTIFFHC = CscImgFileFormatTIFFFaxG4,
        cscIFTIFFMULTIHC = CscImgFileFormatTIFFFaxG4,
        cscIFJPEG = CscImgFileFormatJPG,
        cscIFNone = CscImgFileFormatUnknown,
        cscImageFileFormatTIFF = CscImgFileFormatTIFFFaxG4,
        cmpATFFN_TIFF_ANY = CscImgFileFormatTIFFFaxG4,
        // The TIFF formats that document review tells apart, each on a TIFF format of its own.
        eCscImageFileFormatTIFF_1D = CscImgFileFormatTIFFFaxG3,
        eCscImageFileFormatTIFF_2D = CscImgFileFormatTIFFRLE,
        eCscImageFileFormatTIFF_GIV = CscImgFileFormatTIFFPACKBITS,
        eCscImageFileFormatTIFF_JPEG_411 = CscImgFileFormatTIFFJPG,
        /// <summary>
        /// JPEG 422 maps to old-style JPEG (6), while JPEG 411 above maps to TIFF JPEG (7). The two
        /// therefore stay distinguishable.
        /// </summary>
        eCscImageFileFormatTIFF_JPEG_422 = CscImgFileFormatTIFFOJPG,
        // Further names that the designer (119) uses.
        cscFileFormatImage = CscImgFileFormatDefault
    }
    
    /// <summary>
    /// The numbering differs from CscFileTypes: PDF is 2 here but 3 there. A plain cast between the
    /// two enums does not keep the meaning.
    /// </summary>
    public enum CscCDocSourceFileType {
        
        CscCDocSourceFileTypeUnknown = 0,
        
        CscCDocSourceFileTypeImage = 1,
        
        CscCDocSourceFileTypePDF = 2,
        
        CscCDocSourceFileTypeText = 3,
    }
    
    public enum CscExtractionFieldType {
        
        CscFieldTypeEmpty = 0,
        
        CscFieldTypeSimpleField = 1,
        
        CscFieldTypeFieldGroup = 2,
        
        CscFieldTypeTable = 3,
        // Further names that callers use.
        cscFieldSingleValue = CscFieldTypeSimpleField,
        cscFieldTable = CscFieldTypeTable,
        /// <summary>
        /// Takes 4, the same value as EFT_IMAGEONLY below, so those two names are indistinguishable
        /// at run time.
        /// </summary>
        CscExtractionFieldTypeXDocValidation = 4,
        eCscFieldTypeTable = CscFieldTypeTable,
        Table = CscFieldTypeTable,
        CscExtractionFieldTypeTable = CscFieldTypeTable,
        ceftTable = CscFieldTypeTable,
        cnTable = CscFieldTypeTable,
        CscExtractionFieldType_Table = CscFieldTypeTable,
        kscftTable = CscFieldTypeTable,
        CscFieldTable = CscFieldTypeTable,
        cscExtractionFieldTable = CscFieldTypeTable,
        cettTable = CscFieldTypeTable,
        CscFieldTypeField = CscFieldTypeSimpleField,
        Value = CscFieldTypeSimpleField,
        CscExtractionSingleFieldType = CscFieldTypeSimpleField,
        cscFieldTypeScalar = CscFieldTypeSimpleField,
        FLD_EXT_SINGLESTRING = CscFieldTypeSimpleField,
        eExFldRegular = CscFieldTypeSimpleField,
        CscFieldNormal = CscFieldTypeSimpleField,
        eCscFixField = CscFieldTypeSimpleField,
        CscExtractionMultiFieldType = CscFieldTypeFieldGroup,
        kGroup = CscFieldTypeFieldGroup,
        EFT_IMAGEONLY = 4,
        /// <summary>
        /// eDocumentField (5), cscFieldButtonRadioGroup (8) and CscExtractionFieldTypeAll (10) have
        /// no counterpart among the base members 0 to 3.
        /// </summary>
        eDocumentField = 5,
        /// <summary>
        /// The two document-related names differ in value: kscftDocument is 1 here, while
        /// CscExtractionFT_Document is 0.
        /// </summary>
        kscftDocument = CscFieldTypeSimpleField,
        kscftPage = CscFieldTypeFieldGroup,
        cscFieldButtonRadioGroup = 8,
        cscEFT_Table = CscFieldTypeTable,
        cscEFTpTable = CscFieldTypeTable,
        cscFTTable = CscFieldTypeTable,
        CscTableField = CscFieldTypeTable,
        eTable = CscFieldTypeTable,
        CscExtractionFT_Table = CscFieldTypeTable,
        CscExtractionFT_Field = CscFieldTypeSimpleField,
        CscExtractionFT_Document = CscFieldTypeEmpty,
        CscExtractionFT_Word = CscFieldTypeFieldGroup,
        CscExtractionFieldTypeAll = 10
    }
    
    /// <summary>
    /// The values 1 and 3 match SimpleField and Table in CscExtractionFieldType, so a cast between
    /// the two enums keeps those meanings. Values 0 and 2 have no sub-field name.
    /// </summary>
    public enum CscExtractionSubFieldType {
        
        CscSubFieldTypeSimpleField = 1,
        
        CscSubFieldTypeTable = 3,
    }
    
    /// <summary>
    /// PDF is 3 here, unlike CscCDocSourceFileType, where PDF is 2.
    /// </summary>
    public enum CscFileTypes {
        
        CscMSWord = 0,
        
        CscAscii = 1,
        
        CscTiff = 2,
        
        CscPDF = 3,
    }
    
    /// <summary>
    /// The modes run 0 to 4. The caller alias cscInteractive adds 5, shared with Enabled.
    /// </summary>
    public enum CscInteractiveMode {
        
        CscIMNone = 0,
        
        CscIMValidation = 1,
        
        CscIMVerification = 2,
        
        CscIMCorrection = 3,
        
        CscIMDocumentReview = 4,
        // Further names that callers use.
        cscInteractive = 5,
        Enabled = cscInteractive,
        // Further names that the designer (119) uses.
        eclXInteractiveOff = CscIMNone,
        eclXInteractiveValidation = CscIMValidation,
        eclXInteractiveVerification = CscIMVerification
    }
}
