/*
 * Result kinds as single-bit flags from 0x1 to 0x4000, so several can be set at once; for example
 * FinalResult|LocalYes|FirstPage gives 0x1009, and Unknown (0) sets no bit.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscResultType: int
	{
		CscResultTypeUnknown = 0,
		CscResultTypeFinalResult = 1,
		CscResultTypeWeighted = 2,
		CscResultTypeLocalNo = 4,
		CscResultTypeLocalYes = 8,
		CscResultTypeLocalValid = 0x10,
		CscResultTypeRedirected = 0x20,
		CscResultTypeDefault = 0x40,
		CscResultTypePropagatedNo = 0x80,
		CscResultTypeSubtree = 0x100,
		CscResultTypeParentRepChilds = 0x200,
		CscResultTypeChildOverrulesParent = 0x400,
		CscResultTypeReclassification = 0x800,
		CscResultTypeFirstPage = 0x1000,
		CscResultTypeMiddlePage = 0x2000,
		CscResultTypeLastPage = 0x4000
	}
}
