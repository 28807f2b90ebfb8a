/*
 * Bit-flag registration kinds that combine, e.g. Image|Lines gives 3.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscRegType: int
	{
		CscRegTypeNone = 0,
		CscRegTypeImage = 1,
		CscRegTypeLines = 2,
		CscRegTypeOCR = 4,
		CscRegTypeAnchor = 16
	}
}
