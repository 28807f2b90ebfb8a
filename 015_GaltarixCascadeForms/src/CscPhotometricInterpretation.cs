/*
 * Image colour models; values run 0 to 3, then YCBCR jumps to 6.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscPhotometricInterpretation: int
	{
		CscPhotometricMinIsWhite,
		CscPhotometricMinIsBlack,
		CscPhotometricRGB,
		CscPhotometricPALETTE,
		CscPhotometricYCBCR = 6
	}
}
