/*
 * Barcode reading directions are 1 to 4, with 0 reserved for an unknown orientation.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocBarcodeOrientation
    {
        CscXDocBCOriUnknown = 0,
        CscXDocBCOriLeftToRight = 1,
        CscXDocBCOriDownToTop = 2,
        CscXDocBCOriRightToLeft = 3,
        CscXDocBCOriTopToDown = 4
    }
}
