/*
 * Word style bits that combine, e.g. Bold|Italic|Underline gives 0x07; Empty 0 means none.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXDocWordFlags : int {
		CscXDocWFEmpty					= 0x00, 
		CscXDocWFBold					= 0x01, 
		CscXDocWFItalic					= 0x02, 
		XDocWFUnderline					= 0x04, 
		XDocWFStrikeout					= 0x08, 
		XDocWFSubscript					= 0x10, 
		XDocWFSuperscript				= 0x20,
		XDocWFOCRSuspicious				= 0x40
	}
}
