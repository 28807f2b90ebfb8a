/*
 * Names image file formats as explicit values from 0 to 0x10, with the TIFF variants on 1 to 8.
 */
namespace Galtarix.Cascade.Forms
{
    public enum CscImageFileFormat
    {
        CscImgFileFormatUnknown = 0,
        /// <summary>
        /// This shares 0 with CscImgFileFormatUnknown, so the two compare equal and code cannot
        /// tell them apart.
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
        CscImgFileFormatDCX = 0x10
    }
}
