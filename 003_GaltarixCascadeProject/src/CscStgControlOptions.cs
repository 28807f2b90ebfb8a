/*
 * Six TIFF control codes numbered 1 to 6. None of them is 0, so default(CscStgControlOptions)
 * matches no named member.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscStgControlOptions
    {
        CscStgCtrlTIFFCloseFile = 1,
        CscStgCtrlTIFFKeepFileOpen = 2,
        CscStgCtrlTIFFGetPageCount = 3,
        CscStgCtrlTIFFSetNextPageOffset = 4,
        CscStgCtrlTIFFKeepExistingPages = 5,
        CscStgCtrlTIFFColorType = 6
    }
}
