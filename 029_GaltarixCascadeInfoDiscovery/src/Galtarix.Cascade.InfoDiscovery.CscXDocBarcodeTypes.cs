/*
 * Barcode symbologies as single bits, so several can be combined into one mask of types.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocBarcodeTypes
    {
        CscXDocBCTypeUnknown = 0,
        CscXDocBCTypeCode39 = 1,
        /// <summary>
        /// The check variants sit at bits 23 and 24, above every plain type.
        /// </summary>
        CscXDocBCTypeCheck_Code39 = 8388608,
        CscXDocBCTypeInterleaved25 = 2,
        CscXDocBCTypeCheck_Interleaved25 = 16777216,
        CscXDocBCTypeEAN13 = 4,
        CscXDocBCTypeCode128 = 8,
        CscXDocBCTypeEAN8 = 16,
        CscXDocBCTypePDF417 = 32,
        CscXDocBCTypeCodabar = 64,
        CscXDocBCTypeUPCE = 128,
        CscXDocBCTypeIndustrial25 = 256,
        CscXDocBCTypeIATA25 = 512,
        CscXDocBCTypeMatrix25 = 1024,
        CscXDocBCTypeCode93 = 2048,
        CscXDocBCTypePostNet = 4096,
        CscXDocBCTypeUCC128 = 8192,
        CscXDocBCTypePatch = 16384,
        CscXDocBCTypeAztec = 32768,
        CscXDocBCTypeDataMatrix = 65536,
        CscXDocBCTypeQRCode = 131072,
        CscXDocBCTypeUPCA = 262144,
        CscXDocBCTypeMaxiCode = 524288,
        CscXDocBCTypeCode32 = 1048576,
        CscXDocBCTypeFullAscii = 2097152,
        CscXDocBCTypeIntelligentMail = 4194304,
        /// <summary>
        /// 8388607 is 2^23 minus 1, with bits 0 to 22 set: it covers every plain type from 1 to
        /// 4194304 but excludes both check variants.
        /// </summary>
        CscXDocBCTypeAutodetect = 8388607
    }
}
