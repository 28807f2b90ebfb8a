/*
 * Initialization sources as single bits from 1 to 8; 0 means none.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocInfoInitMode
    {
        CscXDocIIMFromNone = 0,
        CscXDocIIMFromXDoc = 1,
        CscXDocIIMFromImage = 2,
        CscXDocIIMFromText = 4,
        CscXDocIIMFromPDF = 8
    }
}
