/*
 * Registers the barcode locator's dialog view and view model under the name "BarcodeLoc".
 */
using Galtarix.Locator.Barcode.ViewModels;
using Galtarix.Locator.Barcode.Views;
using Galtarix.Locator.Core;

namespace Galtarix.Locator.Barcode
{
    public class BarcodeLocatorStarter : AbstractLocatorDialogStarter<BarcodeLocatorView, BarcodeLocatorViewModel>
    {
        public override string Name => "BarcodeLoc";
    }
}
