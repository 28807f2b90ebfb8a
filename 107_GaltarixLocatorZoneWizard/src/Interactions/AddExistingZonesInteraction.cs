/*
 * Loads the data source's existing zones, marks each one accepted and hands them to OnResult
 * subscribers. It can always run.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;
using System;
using System.Collections.Generic;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class AddExistingZonesInteraction : IInteraction<IEnumerable<Zone>>
    {
        private readonly IZoneWizardDataSource _zoneWizardDataSource;

        public AddExistingZonesInteraction(IZoneWizardDataSource zoneWizardDataSource)
        {
            _zoneWizardDataSource = zoneWizardDataSource;
        }

        public void Execute()
        {
            // With no subscriber, nothing is fetched or changed. The data source is not queried
            // for a result that nobody would receive.
            if (OnResult == null)
            {
                return;
            }

            var zones = _zoneWizardDataSource.GetExistingZones();
            ZoneManipulation.AcceptZones(zones);
            OnResult(zones);
        }

        public bool CanExecute()
        {
            return true;
        }

        public event Action<IEnumerable<Zone>> OnResult;
    }
}
