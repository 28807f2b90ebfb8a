/*
 * Reports through OnResult whether any supplied zone passes ZoneManipulation.IsSelected, that is,
 * whether it is a Detected zone with IsSelected set.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    internal class HasSelectedZonesInteraction : IInteraction<bool>
    {
        private Func<IEnumerable<Zone>> _currentPageZones;

        public HasSelectedZonesInteraction(Func<IEnumerable<Zone>> currentPageZones)
        {
            _currentPageZones = currentPageZones;
        }

        public void Execute()
        {
            var zones = _currentPageZones();

            // Accepted zones never count here, even when their IsSelected flag is true, because
            // IsSelected also requires the Detected state.
            if (zones.Any(ZoneManipulation.IsSelected))
            {
                OnResult(true);
            }
            else
            {
                OnResult(false);
            }
        }

        public bool CanExecute()
        {
            return true;
        }

        public event Action<bool> OnResult;
    }
}
