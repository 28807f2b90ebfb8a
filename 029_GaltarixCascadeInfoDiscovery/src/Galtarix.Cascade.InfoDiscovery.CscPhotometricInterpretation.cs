/*
 * Photometric interpretations 0 to 3, then YCbCr at 6, leaving 4 and 5 unnamed.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscPhotometricInterpretation
    {
        CscPhotometricMinIsWhite = 0,
        CscPhotometricMinIsBlack = 1,
        CscPhotometricRGB = 2,
        CscPhotometricPALETTE = 3,
        CscPhotometricYCBCR = 6
    }
}
