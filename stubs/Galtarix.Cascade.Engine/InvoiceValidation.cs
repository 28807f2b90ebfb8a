// Stand-in for the native document engine (see EngineObject.cs): the fields of an invoice validation, which the engine
// fixes. Their names are the stand-in's own, in the order in which the designer's invoice validation dialog and the
// invoice project setup use them by index: the amounts before charges, the tax-free net amount, four groups of net
// amount, tax amount and tax rate, the total, two charges and the discount. Validating them is the engine's work.
// A new project holds the settings of a few countries of the stand-in's choosing, each with its tax model: Germany,
// France and the United Kingdom value added tax, the United States sales and use tax.
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscProjectClass
    {
        public override CscCountrySettings CountrySettings => Child<CscCountrySettings>("CountrySettings", () =>
        {
            var settings = new CscCountrySettingsClass();
            foreach (var country in new[] { "DE", "FR", "GB", "US" })
            {
                var setting = settings.Create();
                setting.GeoID = new System.Globalization.RegionInfo(country).GeoId;
                setting.TaxModel = country == "US" ? CscTaxModel.CscTaxModelSalesAndUseTax : CscTaxModel.CscTaxModelVAT;
            }
            return settings;
        });
    }

    internal partial class CscInvoiceValidationClass
    {
        private static readonly string[] Fields =
        {
            "Subtotal", "NetAmount0",
            "NetAmount1", "TaxAmount1", "TaxRate1", "NetAmount2", "TaxAmount2", "TaxRate2",
            "NetAmount3", "TaxAmount3", "TaxRate3", "NetAmount4", "TaxAmount4", "TaxRate4",
            "Total", "Freight", "Charges", "Discount",
        };

        public override int FieldCount => Fields.Length;

        public override string FieldName(int Index) => Fields[Index];
    }
}
