/*
 * Word attribute flags, one bit each from 1 to 64; Empty, which is 0, means no flag is set.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocWordFlags
    {
        CscXDocWFEmpty = 0,
        CscXDocWFBold = 1,
        CscXDocWFItalic = 2,
        XDocWFUnderline = 4,
        XDocWFStrikeout = 8,
        XDocWFSubscript = 16,
        XDocWFSuperscript = 32,
        XDocWFOCRSuspicious = 64
    }
}
