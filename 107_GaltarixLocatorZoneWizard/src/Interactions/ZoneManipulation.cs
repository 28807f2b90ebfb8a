/*
 * Static helpers that set the flags of zones (state, visibility, selectability, selection, enabled
 * and locked) for each wizard action, and resize a zone around its originally detected rectangle.
 * Detected zones stay enabled and selectable. Accepting makes a zone disabled, locked and
 * unselectable, and UnAcceptZones returns zones to Detected but leaves them unlocked. HideZones
 * and UnHideZones form the inverse pair that HideSelectedZonesInteraction gives to the undo stack.
 */
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Locator.Viewer;
using System.Collections.Generic;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class ZoneManipulation
    {
        public static void ShowZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                zone.IsVisible = true;
                zone.IsSelectable = true;
            }
        }

        public static void HideZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                // Selection is cleared too, so hidden zones drop out of selection-based checks
                // such as the CanExecute methods of the accept and hide interactions.
                zone.IsSelected = false;
                zone.IsVisible = false;
                zone.IsSelectable = false;
            }
        }
       
        public static void UnHideZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                zone.IsVisible = true;
                zone.IsSelectable = true;
                // Zones come back selected. HideSelectedZonesInteraction hides only selected
                // zones, so an undo restores their earlier selection.
                zone.IsSelected = true;
            }
        }

        public static void DeselectZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                zone.IsSelected = false;
            }
        }

        public static void SelectZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                zone.IsSelected = true;
            }
        }

        /// <summary>
        /// Accepted zones are not counted as selected, even if their flag is set.
        /// </summary>
        public static bool IsSelected(Zone zone)
        {
            return zone.ZoneState == ZoneState.Detected && zone.IsSelected;
        }

        public static bool IsSelected(Zone zone, int pageIndex)
        {
            return zone.PageIndex == pageIndex && zone.ZoneState == ZoneState.Detected && zone.IsSelected;
        }

        public static void AcceptZone(Zone zone)
        {
            MakeZoneAccepted(zone);
        }

        public static void AcceptZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                MakeZoneAccepted(zone);
            }
        }

        /// <summary>
        /// Accepting also clears the selection, so an accepted zone drops out of every
        /// IsSelected-based filter.
        /// </summary>
        private static void MakeZoneAccepted(Zone zone)
        {
            zone.ZoneState = ZoneState.Accepted;
            zone.IsEnabled = false;
            zone.IsLocked = true;
            zone.IsSelectable = false;
            zone.IsSelected = false;
        }

        public static void MakeZoneDetected(Zone zone)
        {
            zone.ZoneState = ZoneState.Detected;
            zone.IsEnabled = true;
            zone.IsVisible = true;
            zone.IsLocked = true;
            zone.IsSelectable = true;
        }

        public static void UnAcceptZones(IEnumerable<Zone> zones)
        {
            foreach (var zone in zones)
            {
                zone.ZoneState = ZoneState.Detected;
                zone.IsEnabled = true;
                // Unlike MakeZoneDetected, this leaves zones unlocked and does not change their
                // visibility or selection.
                zone.IsLocked = false;
                zone.IsSelectable = true;
            }
        }

        /// <summary>
        /// Resizes the zone evenly on all sides from OriginalCoordinates, using the margin
        /// converted to pixels at the page resolution, and then clips it to the page. A negative
        /// margin shrinks the zone. Example: an original left of 10 and width of 100 with a 20 px
        /// margin gives left 0 and width 140 - 10 = 130. An original left of 450 and width of 40 on
        /// a 500 px page gives left 430 and width 80, which is cut to 70 at the right edge.
        /// </summary>
        public static void ApplyMargin(Zone zone, Margin margin, int pageIndex, Resolution pageResolution, int pageWidth, int pageHeight)
        {
            var hPixel = UnitOfMeasurementConverter.ToPixel(margin.Horizontal, pageResolution.Horizontal);
            var vPixel = UnitOfMeasurementConverter.ToPixel(margin.Vertical, pageResolution.Vertical);

            // Prevent negative dimensions, use 1 pixel when result is empty zone.
            if (zone.OriginalCoordinates.Width + (2 * hPixel) < 2)
            {
                // Limits the shrinking to keep a small width. For example, width 10 with margin -8
                // gives 10 - 16 = -6, which is below 2, so hPixel becomes 1 - 5 = -4 and the width
                // becomes 2. An odd width such as 11 gives 3, because the cast truncates -4.5 to
                // -4.
                hPixel = (int)(1 - (zone.OriginalCoordinates.Width / 2));
            }

            if (zone.OriginalCoordinates.Height + (2 * vPixel) < 2)
            {
                // Applies the same minimum to the height, using the vertical margin.
                vPixel = (int)(1 - (zone.OriginalCoordinates.Height / 2));
            }

            var width = (2 * hPixel) + zone.OriginalCoordinates.Width;
            var height = (2 * vPixel) + zone.OriginalCoordinates.Height;

            // When growing past the left edge
            if (zone.OriginalCoordinates.Left - hPixel < 0)
            {
                zone.Left = 0;
                // The part that would lie left of 0 is cut from the width rather than the zone
                // being shifted right.
                width += zone.OriginalCoordinates.Left - hPixel;
            }
            else
            {
                zone.Left = zone.OriginalCoordinates.Left - hPixel;
            }

            // When growing past the top edge
            if (zone.OriginalCoordinates.Top - vPixel < 0)
            {
                zone.Top = 0;
                // The part above 0 is cut from the height, in the same way as at the left edge.
                height += zone.OriginalCoordinates.Top - vPixel;
            }
            else
            {
                zone.Top = zone.OriginalCoordinates.Top - vPixel;
            }

            // When growing past the right edge
            zone.Width = width + zone.Left <= pageWidth ? width : pageWidth - zone.Left;

            // When growing past the bottom edge
            zone.Height = height + zone.Top <= pageHeight ? height : pageHeight - zone.Top;
        }
    }
}
