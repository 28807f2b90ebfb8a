/*
 * Invoice column roles numbered 0 to 7: manual is 0, the priced and descriptive columns are 1 to
 * 6, and not-manual is 7.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocInvoiceColumns
    {
        CscXDocICManual = 0,
        CscXDocICSinglePrice = 1,
        CscXDocICTotalPrice = 2,
        CscXDocICDiscount = 3,
        CscXDocICPosition = 4,
        CscXDocICDescription = 5,
        CscXDocICQuantity = 6,
        CscXDocICNotManual = 7
    }
}
