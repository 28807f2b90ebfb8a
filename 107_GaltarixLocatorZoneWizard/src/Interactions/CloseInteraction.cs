/*
 * Signals that the wizard may close by setting the view model's IsReadyToClose flag; it can always
 * run.
 */
using Galtarix.Locator.ZoneWizard.DataSource;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class CloseInteraction : IInteraction
    {
        private ZoneWizardViewModel _viewModel;

        public CloseInteraction(ZoneWizardViewModel zoneWizardViewModel)
        {

            _viewModel = zoneWizardViewModel;

        }

        public void Execute()
        {
            _viewModel.IsReadyToClose = true;
        }

        public bool CanExecute()
        {
            return true;
        }
    }
}
