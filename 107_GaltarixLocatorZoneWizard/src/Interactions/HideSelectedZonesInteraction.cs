/*
 * Hides the selected zones as one undoable step. The undo stack runs HideZones on them and is
 * given UnHideZones as the inverse operation.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class HideSelectedZonesInteraction : IInteraction
    {
        private readonly Func<IEnumerable<Zone>> _currentPageZones;
        private readonly IUndo _undoStack;

        public HideSelectedZonesInteraction(Func<IEnumerable<Zone>> currentPageZones, IUndo undoStack)
        {
            _currentPageZones = currentPageZones;
            _undoStack = undoStack;

        }

        public void Execute()
        {
            // The list is built before hiding because HideZones clears IsSelected. The captured
            // list therefore still holds these zones after they are deselected.
            var zonesFromCurrentPage = _currentPageZones().Where(zone => zone.IsSelected).ToList();
            _undoStack.Perform(ZoneManipulation.HideZones, ZoneManipulation.UnHideZones, zonesFromCurrentPage);
        }

        public bool CanExecute()
        {
            return _currentPageZones().Any(zone => zone.IsSelected);
        }

        public event Action<int> OnResult;
    }
}
