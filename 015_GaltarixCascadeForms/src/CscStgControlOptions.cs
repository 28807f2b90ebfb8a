/*
 * TIFF storage control codes 1 to 6; the using brings in TypeLibVar, which hides SetNextPageOffset
 * from type-library browsers.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	public enum CscStgControlOptions: int
	{
		CscStgCtrlTIFFCloseFile = 1,
		CscStgCtrlTIFFKeepFileOpen = 2,
		CscStgCtrlTIFFGetPageCount = 3,
		[TypeLibVar(TypeLibVarFlags.FHidden)]
		CscStgCtrlTIFFSetNextPageOffset = 4,
		CscStgCtrlTIFFKeepExistingPages = 5,
		CscStgCtrlTIFFColorType = 6
	}
}
