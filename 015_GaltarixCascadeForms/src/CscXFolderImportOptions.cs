/*
 * File-type import bits; AllSupported 0xFFFF includes all five listed types, whose bits make 0x1F.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXFolderImportOptions : int {
		ImportOptionAllSupported				= 0x0000FFFF,
		ImportOptionTxt							= 0x00000001, 
		ImportOptionPdf							= 0x00000002, 
		ImportOptionTif							= 0x00000004, 
		ImportOptionJpg							= 0x00000008, 
		ImportOptionPng							= 0x00000010
	}
}
