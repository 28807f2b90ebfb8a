/*
 * Runs automatic zone detection for a page and returns the new, labeled zones through OnResult. On
 * the first run for a page it resolves an IZoneDetection, drops candidates that overlap an
 * accepted zone on that page by 0.5 or more, labels the remaining ones against the accepted zones
 * and records the page. Later runs on the same page only show that page's detected zones again
 * from the getDetectedZones supplier. Every run first deselects all supplied zones and ends by
 * clearing the undo history.
 */
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Locator.ZoneWizard.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Locator.ZoneWizard.Interactions
{

    public class DetectZonesInteraction : IInteraction<int, IEnumerable<Zone>>
    {
        private readonly IZoneWizardDataSource _zoneWizardDataSource;
        private readonly Func<IEnumerable<Zone>> _getDetectedZones;
        /// <summary>
        /// Page indices on which detection has already run. A page is added after each fresh
        /// detection, so later calls take the cached path; this class only ever adds to the list.
        /// </summary>
        private readonly List<int> _detectRanOnPages;
        private readonly IUndo _undoStack;

        public DetectZonesInteraction(IZoneWizardDataSource zoneWizardDataSource, Func<IEnumerable<Zone>> getDetectedZones, IUndo undoStack)
        {
            _zoneWizardDataSource = zoneWizardDataSource;
            _getDetectedZones = getDetectedZones;
            _undoStack = undoStack;  
            _detectRanOnPages = new List<int>();
        }

        public void Execute(int pageIndex)
        {
            // With no subscriber, the detected zones would go nowhere, so nothing runs, not even
            // the deselection.
            if (OnResult == null)
            {
                return;
            }

            ZoneManipulation.DeselectZones(_getDetectedZones());
            UiServices.SetBusyState();

            if (_detectRanOnPages.Contains(pageIndex))
            {
                //The zones are already detected and can be found in the getDetectedZones list so bail early. 
                ZoneManipulation.ShowZones(_getDetectedZones().Where(zone => zone.PageIndex == pageIndex && zone.ZoneState == ZoneState.Detected));
                _undoStack.Clear();
                return;
            }

            var possibleZonesToFindOnImage = IocFactory.Resolve<IZoneDetection>().DetectZones(pageIndex, _zoneWizardDataSource);
            // The accepted zones on this page serve two purposes: they filter out overlapping
            // candidates and they give the labeler its context.
            var zones = _getDetectedZones().Where(zone => zone.PageIndex == pageIndex && zone.ZoneState == ZoneState.Accepted).ToList();
            var zonesToBeDetected = FilterOverlappingZones(possibleZonesToFindOnImage, zones);
            AddToCalledOnPagesCache(pageIndex);
            IEnumerable<Zone> zoneToBeDetectedWithLabels = ZoneLabeler.AssignZoneLabel(zonesToBeDetected, zones, _zoneWizardDataSource.ReferenceDocument.RightToLeft);
            OnResult(zoneToBeDetectedWithLabels);
            _undoStack.Clear();
        }

        private void AddToCalledOnPagesCache(int pageIndex)
        {
            _detectRanOnPages.Add(pageIndex);
        }

        public IEnumerable<Zone> FilterOverlappingZones(IEnumerable<Zone> zones, IEnumerable<Zone> existingZones)
        {
            // Keeps a candidate only if its Overlap with every accepted zone is below 0.5. With no
            // accepted zones, All returns true and every candidate stays. For example, overlaps of
            // 0.2 and 0.6 with two accepted zones drop the candidate.
            return zones.Where(zone => existingZones.All(existingZone => existingZone.Overlap(zone) < 0.5));
        }

        public bool CanExecute(int pageIndex)
        {
            return true;
        }

        public event Action<IEnumerable<Zone>> OnResult;

    }
}
