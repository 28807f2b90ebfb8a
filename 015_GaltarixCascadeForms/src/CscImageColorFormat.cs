/*
 * Names image color formats, each a distinct power of two from 1 to 0x20, listed out of numeric
 * order.
 */
namespace Galtarix.Cascade.Forms
{
    public enum CscImageColorFormat
    {
        CscImgColFormatBinary = 1,
        CscImgColFormatGray16 = 8,
        CscImgColFormatGray4 = 2,
        CscImgColFormatGray8 = 4,
        CscImgColFormatRGB24 = 0x10,
        CscImgColFormatYCBCR = 0x20
    }
}
