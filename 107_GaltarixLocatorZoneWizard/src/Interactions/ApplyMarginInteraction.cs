/*
 * Resizes the detected zones of one zone type on a given page by a margin and keeps them inside
 * that page's bitonal image. The zone supplier and the margin supplier are read on every call, so
 * each run uses the current selection and margin. Each zone is resized from its
 * OriginalCoordinates through ZoneManipulation.ApplyMargin, so repeated calls replace the previous
 * margin rather than adding to it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Cascade.Forms;
using Galtarix.Locator.ZoneWizard.Interfaces;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class ApplyMarginInteraction : IInteraction<int, int>
    {
        private readonly IZoneWizardDocument _zoneWizardDocument;
        /// <summary>
        /// Only zones of this type are resized by this instance.
        /// </summary>
        private readonly ZoneType _zoneType;
        private readonly Func<IEnumerable<Zone>> _getSelectedZoneFunc;
        private readonly Func<Margin> _getMarginFunc;
        public event Action<int> OnResult;

        public ApplyMarginInteraction(IZoneWizardDocument zoneWizardDocument, ZoneType zoneType, Func<IEnumerable<Zone>> getSelectedZoneFunc, Func<Margin> getMarginFunc)
        {
            _zoneWizardDocument = zoneWizardDocument;
            _zoneType = zoneType;
            _getSelectedZoneFunc = getSelectedZoneFunc;
            _getMarginFunc = getMarginFunc;
        }

        public void Execute(int pageIndex)
        {
            if (_getSelectedZoneFunc == null || _getMarginFunc == null)
            {
                return;
            }

            // The image is fetched only for its width and height, which limit how far a zone can
            // grow.
            var image = _zoneWizardDocument.GetBitonalImage(pageIndex);
            var margin = _getMarginFunc();

            // Accepted zones, zones on other pages and zones of other types keep their geometry;
            // only Detected zones on this page with this type are resized.
            var zones = _getSelectedZoneFunc().Where(zone => zone.PageIndex == pageIndex &&
                                                             zone.ZoneType == _zoneType &&
                                                             zone.ZoneState == ZoneState.Detected);

            foreach (var zone in zones)
            {
                ZoneManipulation.ApplyMargin(zone, margin, pageIndex, _zoneWizardDocument.Resolution, image.Width, image.Height);
            }
        }

        public bool CanExecute(int pageIndex)
        {
            // Uses the same filter as Execute, so the command is enabled exactly when Execute
            // would resize at least one zone.
            return _getSelectedZoneFunc().Any(zone => zone.PageIndex == pageIndex &&
                                                      zone.ZoneType == _zoneType &&
                                                      zone.ZoneState == ZoneState.Detected);
        }
    }
}
