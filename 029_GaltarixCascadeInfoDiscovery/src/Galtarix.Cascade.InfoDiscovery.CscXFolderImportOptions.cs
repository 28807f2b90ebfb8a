/*
 * Import kinds as single bits from 1 to 16; AllSupported, 65535, sets all sixteen low bits.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXFolderImportOptions
    {
        ImportOptionAllSupported = 65535,
        ImportOptionTxt = 1,
        ImportOptionPdf = 2,
        ImportOptionTif = 4,
        ImportOptionJpg = 8,
        ImportOptionPng = 16
    }
}
