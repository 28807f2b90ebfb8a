/*
 * File types numbered 0 to 3: Word, ASCII, TIFF and PDF.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscFileTypes
    {
        CscMSWord = 0,
        CscAscii = 1,
        CscTiff = 2,
        CscPDF = 3
    }
}
