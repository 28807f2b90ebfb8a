/*
 * Marks the currently selected zones as accepted, clears the undo history and passes the accepted
 * zones to OnResult subscribers. CanExecute lets it run only when the zone supplier returns a
 * non-null sequence with at least one selected zone.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class AcceptSelectedZonesInteraction : IInteraction<IEnumerable<Zone>>
    {
        private readonly Func<IEnumerable<Zone>> _currentPageZones;
        private readonly IUndo _undoStack;
        public AcceptSelectedZonesInteraction(Func<IEnumerable<Zone>> currentPageZones, IUndo undoStack) 
        {
            _currentPageZones = currentPageZones;
            _undoStack = undoStack;
        }

        public void Execute()
        {
            // The list is built before accepting because AcceptZones clears IsSelected. A lazy
            // query read again by OnResult subscribers would then match nothing.
            var zonesFromCurrentPage = _currentPageZones().Where(zone => zone.IsSelected).ToList();
            ZoneManipulation.AcceptZones(zonesFromCurrentPage);
            // Once zones are accepted, the undo history is dropped, so no earlier step can be
            // undone or redone after this point.
            _undoStack.Clear();

            OnResult(zonesFromCurrentPage);
        }

        public bool CanExecute()
        {
            var zonesFromCurrentPage = _currentPageZones();

            if (zonesFromCurrentPage == null)
            {
                return false;
            }

            return zonesFromCurrentPage.Any(zone => zone.IsSelected);
        }
        public event Action<IEnumerable<Zone>> OnResult;
    }
}
