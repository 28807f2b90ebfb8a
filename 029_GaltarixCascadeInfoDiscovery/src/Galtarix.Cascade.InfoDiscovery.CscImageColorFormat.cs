/*
 * Image color formats, each a distinct power of two from 1 to 32, so none of them is 0.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscImageColorFormat
    {
        CscImgColFormatBinary = 1,
        CscImgColFormatGray4 = 2,
        CscImgColFormatGray8 = 4,
        CscImgColFormatGray16 = 8,
        CscImgColFormatRGB24 = 16,
        CscImgColFormatYCBCR = 32
    }
}
