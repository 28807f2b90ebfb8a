/*
 * Keyword state: empty is 0, auto-detected is 1, and manually selected is 2.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocKeywordState
    {
        CscXDocKeywordsEmpty = 0,
        CscXDocKeywordsAutoDetected = 1,
        CscXDocKeywordsManualSelected = 2
    }
}
