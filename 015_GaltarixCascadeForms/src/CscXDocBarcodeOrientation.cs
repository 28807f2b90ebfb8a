/*
 * Barcode directions 1 to 4, with 0 for an unknown orientation.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocBarcodeOrientation : int
	{
		CscXDocBCOriUnknown = 0, 
		CscXDocBCOriLeftToRight = 1, 
		CscXDocBCOriDownToTop = 2, 
		CscXDocBCOriRightToLeft = 3, 
		CscXDocBCOriTopToDown = 4
	}
}
