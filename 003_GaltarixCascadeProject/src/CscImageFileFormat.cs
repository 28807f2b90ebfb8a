/*
 * Image file formats numbered 0 to 16 in sequence.
 */
namespace Galtarix.Cascade.Project {
    
    
    public enum CscImageFileFormat {
        
        CscImgFileFormatUnknown = 0,
        
        /// <summary>
        /// Shares 0 with CscImgFileFormatUnknown, so a default field matches both names.
        /// </summary>
        CscImgFileFormatDefault = 0,
        
        /// <summary>
        /// Values are consecutive, not bits, so OR-ing them lands on another format:
        /// TIFFUncompressed | TIFFFaxG3 is 1 | 2 = 3, TIFFFaxG4.
        /// </summary>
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
    }
}
