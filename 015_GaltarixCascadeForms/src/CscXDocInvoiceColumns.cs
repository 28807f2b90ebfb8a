/*
 * Invoice column kinds numbered 0 to 7 in declared order, starting with Manual.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXDocInvoiceColumns : int {
		CscXDocICManual = 0,
		CscXDocICSinglePrice,
		CscXDocICTotalPrice,
		CscXDocICDiscount,
		CscXDocICPosition,
		CscXDocICDescription,
		CscXDocICQuantity,
		CscXDocICNotManual
	}
}
