/*
 * Apart from Unknown at 0, each value is a distinct power of two, from 1 up to 0x4000 (16384), so
 * values can be combined with bitwise OR. For example, FinalResult | Weighted gives 3.
 */
namespace Galtarix.Cascade.AFC
{
	public enum CscResultType
	{
		CscResultTypeUnknown = 0
		, CscResultTypeFinalResult = 1
		, CscResultTypeWeighted = 2
		, CscResultTypeLocalNo = 4
		, CscResultTypeLocalYes = 8
		, CscResultTypeLocalValid = 16
		, CscResultTypeRedirected = 32
		, CscResultTypeDefault = 64
		, CscResultTypePropagatedNo = 128
		, CscResultTypeSubtree = 256
		, CscResultTypeParentRepChilds = 512
		, CscResultTypeChildOverrulesParent = 1024
		, CscResultTypeReclassification = 2048
		, CscResultTypeFirstPage = 4096
		, CscResultTypeMiddlePage = 8192
		, CscResultTypeLastPage = 0X4000
	}
}
