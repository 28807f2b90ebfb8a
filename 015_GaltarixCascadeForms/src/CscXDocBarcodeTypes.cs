/*
 * Barcode symbologies as bit flags combined with |, e.g. Code39|QRCode gives 0x20001.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocBarcodeTypes : int
	{
		CscXDocBCTypeUnknown = 0, 
		CscXDocBCTypeCode39 = 1, 
		/// <summary>
		/// The check flags use bits 23 and 24, which lie outside Autodetect's 0x7fffff, so
		/// Autodetect alone never includes them.
		/// </summary>
		CscXDocBCTypeCheck_Code39 = 0x800000, 
		CscXDocBCTypeInterleaved25 = 2, 
		CscXDocBCTypeCheck_Interleaved25 = 0x1000000, 
		CscXDocBCTypeEAN13 = 4, 
		CscXDocBCTypeCode128 = 8, 
		CscXDocBCTypeEAN8 = 0x10, 
		CscXDocBCTypePDF417 = 0x20, 
		CscXDocBCTypeCodabar = 0x40, 
		CscXDocBCTypeUPCE = 0x80, 
		CscXDocBCTypeIndustrial25 = 0x100, 
		CscXDocBCTypeIATA25 = 0x200, 
		CscXDocBCTypeMatrix25 = 0x400, 
		CscXDocBCTypeCode93 = 0x800, 
		CscXDocBCTypePostNet = 0x1000, 
		CscXDocBCTypeUCC128 = 0x2000, 
		CscXDocBCTypePatch = 0x4000, 
		CscXDocBCTypeAztec = 0x8000, 
		CscXDocBCTypeDataMatrix = 0x10000, 
		CscXDocBCTypeQRCode = 0x20000, 
		CscXDocBCTypeUPCA = 0x40000, 
		CscXDocBCTypeMaxiCode = 0x80000, 
		CscXDocBCTypeCode32 = 0x100000, 
		CscXDocBCTypeFullAscii = 0x200000, 
		CscXDocBCTypeIntelligentMail = 0x400000, 
		/// <summary>
		/// 0x7fffff sets bits 0 to 22, which covers every symbology flag from Code39 through
		/// IntelligentMail.
		/// </summary>
		CscXDocBCTypeAutodetect = 0x7fffff
	}
}
