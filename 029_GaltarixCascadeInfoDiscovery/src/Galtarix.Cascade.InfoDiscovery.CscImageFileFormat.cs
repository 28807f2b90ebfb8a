/*
 * Image file formats numbered 0 to 16: TIFF compressions first, then other raster formats, PDF,
 * GIF and DCX.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscImageFileFormat
    {
        CscImgFileFormatUnknown = 0,
        /// <summary>
        /// Shares 0 with Unknown, so the two compare equal and ToString may print either name.
        /// </summary>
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
        CscImgFileFormatDCX = 16
    }
}
