/*
 * Two tax models, with VAT at 0, the default value.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscTaxModel
    {
        CscTaxModelVAT = 0,
        CscTaxModelSalesAndUseTax = 1
    }
}
