/*
 * Seven text encodings, where 0 means unknown and LE and BE give the byte order.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscTextEncoding
    {
        TextEncodingUnknown = 0,
        TextEncodingASCII = 1,
        TextEncodingUTF16_LE = 2,
        TextEncodingUTF16_BE = 3,
        TextEncodingUTF32_LE = 4,
        TextEncodingUTF32_BE = 5,
        TextEncodingUTF8 = 6
    }
}
