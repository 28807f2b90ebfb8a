/*
 * Result type codes of the XDoc library.
 */
namespace Galtarix.Cascade.XDoc
{
	public enum CscResultType
	{
		CscResultTypeUnknown,
		CscResultTypeFinalResult,
		CscResultTypeWeighted,
		/// <summary>
		/// The first three members are 0, 1 and 2 by position; from here on each value is a single
		/// bit, so these can be combined bitwise.
		/// </summary>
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
