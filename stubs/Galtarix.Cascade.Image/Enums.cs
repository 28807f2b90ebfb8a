// Stand-in for the enums of the native engine's image type library (Galtarix.Cascade.Image): the values
// that the project wrapper (003) holds for them, and the further names that callers use.
namespace Galtarix.Cascade.Image
{
    public enum CscImageFileFormat
    {
        CscImgFileFormatUnknown = 0,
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
        CscImgFileFormatPNG = 13,
        CscImgFileFormatPDF = 14,
        CscImgFileFormatGIF = 15,
        CI_TIFF = CscImgFileFormatTIFFFaxG4,
        CiffTIFF = CscImgFileFormatTIFFFaxG4,
        CSC_IMAGE_FILE_FORMAT_TIFF = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFBE_Singlepage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFBE_MultiPage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFLE_Singlepage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFFLE_MultiPage = CscImgFileFormatTIFFFaxG4,
        CSC_IFF_TIFF_LZW_Singlepage = CscImgFileFormatTIFFLZW,
        CSC_IFF_TIFF_LZW_MultiPage = CscImgFileFormatTIFFLZW,
        CSC_IFF_TIFF_JPEG_Singlepage = CscImgFileFormatTIFFJPG,
        CSC_IFF_TIFF_JPEG_MultiPage = CscImgFileFormatTIFFJPG,
        // Further names that callers use.
        CICF_TIFF = CscImgFileFormatTIFFFaxG4,
        CICF_AUTO_DETECT = CscImgFileFormatUnknown
    }

    public enum CscImageColorFormat
    {
        CscImgColFormatBinary = 1,
        CscImgColFormatGray4 = 2,
        CscImgColFormatGray8 = 4,
        CscImgColFormatGray16 = 8,
        CscImgColFormatRGB24 = 16,
        A2iACF_BINARY = CscImgColFormatBinary,
        eImageColorFormatBilevel = CscImgColFormatBinary,
        eImageColorFormatGrayscale = CscImgColFormatGray8,
        eImageColorFormat8bitPalletized = CscImgColFormatGray8
    }

    public enum CscStgControlOptions
    {
        CscStgCtrlTIFFCloseFile = 1,
        CscStgCtrlTIFFKeepFileOpen = 2,
        CscStgCtrlTIFFGetPageCount = 3,
        CscStgCtrlTIFFSetNextPageOffset = 4,
        CscStgCtrlTIFFKeepExistingPages = 5,
        CI_STG_SINGLEFILE_SAVE_INIT = CscStgCtrlTIFFKeepFileOpen,
        CI_STG_SINGLEFILE_SAVE_END = CscStgCtrlTIFFCloseFile,
        CscSTGControl_EnumerateActive = 6,
        CscSTGControl_Restore = 7,
        CscSTGControl_SplitIntoFiles = 8,
        CscSctDeallocateInformation = 9,
        CscSctForceDelete = 10,
        // Further names that callers use.
        CISTGC_GETPAGECOUNT = CscStgCtrlTIFFGetPageCount,
        CISTGC_OPEN = CscStgCtrlTIFFKeepFileOpen,
        CISTGC_FINISH = CscStgCtrlTIFFCloseFile
    }

    /// <summary>The colour mode callers pass as Load's second argument.</summary>
    public enum CscImageGaltarixColorMode
    {
        CSC_IMG_DORVOLIN_KNOWN = 0
    }

    public enum CscRotationInfo
    {
        CscImgRotation0 = 0,
        CscImgRotation90Right = 1,
        CscImgRotation90Left = 2,
        CscImgRotation180 = 3,
        A2iAINFO_ROTATE_RIGHT = CscImgRotation90Right,
        A2iAINFO_ROTATE_LEFT = CscImgRotation90Left,
        A2iAINFO_ROTATE_180 = CscImgRotation180
    }
}
