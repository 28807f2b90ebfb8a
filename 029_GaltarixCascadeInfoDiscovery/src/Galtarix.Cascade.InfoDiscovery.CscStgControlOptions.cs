/*
 * TIFF storage control options numbered 1 to 6; the page-offset entry carries a hidden flag for
 * type-library browsers.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscStgControlOptions
    {
        CscStgCtrlTIFFCloseFile = 1,
        CscStgCtrlTIFFKeepFileOpen = 2,
        CscStgCtrlTIFFGetPageCount = 3,
        [TypeLibVarAttribute(TypeLibVarFlags.FHidden)]
        CscStgCtrlTIFFSetNextPageOffset = 4,
        CscStgCtrlTIFFKeepExistingPages = 5,
        CscStgCtrlTIFFColorType = 6
    }
}
