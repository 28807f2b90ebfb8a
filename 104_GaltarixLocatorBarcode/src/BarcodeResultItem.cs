/*
 * A located barcode result, adding a type name and a 1-based page.
 */
using Galtarix.Locator.Core.ViewModels;

namespace Galtarix.Locator.Barcode
{
    public class BarcodeResultItem : ResultItem
    {
        public string BarcodeType { get; set; }

        public int PageNumber { get; set; }
    }
}
