/*
 * Names a document's source kind: unknown is 0, then image, PDF and text are 1 to 3.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscCDocSourceFileType
    {
        CscCDocSourceFileTypeUnknown = 0,
        CscCDocSourceFileTypeImage = 1,
        CscCDocSourceFileTypePDF = 2,
        CscCDocSourceFileTypeText = 3
    }
}
