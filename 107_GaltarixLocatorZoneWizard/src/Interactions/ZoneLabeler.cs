/*
 * Puts zones into reading order and gives each a label of the form name_page_counter that no
 * existing zone already uses. AssignZoneLabel orders the zones with GetOrderedZones, then labels
 * them one at a time through GenerateUniqueZoneLabel. That method calls CreateNewZoneLabel until a
 * label is free, and all three share one counter dictionary per call.
 */
using Galtarix.Locator.ZoneWizard.Interactions;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class ZoneLabeler
    {
        public static IEnumerable<Zone> AssignZoneLabel(IEnumerable<Zone> zones, IEnumerable<Zone> existingZones, bool rightToLeft = false)
        {
            var orderedZones = GetOrderedZones(zones, rightToLeft);

            // Counters start at 0 on each call and count per type across all pages; only Text and
            // Omr have an entry.
            var zoneCounter = new Dictionary<ZoneType, int> { { ZoneType.Text, 0 }, { ZoneType.Omr, 0 } };
            
            foreach (var zone in orderedZones)
            {
                zone.Label = GenerateUniqueZoneLabel(zone, existingZones, zoneCounter);
                
                // Labels are assigned lazily, only as the result is enumerated.
                yield return zone;
            }
        }

        public static IEnumerable<Zone> GetOrderedZones(IEnumerable<Zone> zones, bool rightToLeft = false)
        {

            if (!zones.Any()) 
            {
                return new List<Zone>();
            }

            var orderedZones = zones.OrderBy(zone => zone.PageIndex).
            ThenBy(zone => zone.Top).ThenBy(zone => zone.Left).
            ToList();

            if (rightToLeft)
            {
                orderedZones = zones.OrderBy(zone => zone.PageIndex).
                ThenBy(zone => zone.Top).ThenByDescending(zone => zone.Left).
                ToList();
            }

            var bottom = orderedZones.Max(zone => zone.Top + zone.Height);
            // Zones are cut into horizontal strips whose height is the rounded mean zone height.
            // For example, heights 20 and 30 give 25, and a bottom of 100 gives 4, so the loop
            // visits strips 0 to 4.
            var stripHeight = Math.Round(orderedZones.Average(zone => zone.Height), 0);
            var numberOfStrips = Math.Round(bottom / stripHeight, 0);

            var sorted = new List<Zone>();

            for (int strip = 0; strip < numberOfStrips + 1; strip++)
            {
                var i = strip;
                // A zone falls in strip i when i*h <= Top < (i+1)*h, whatever its page; within a
                // strip, Left decides the order.
                var values = orderedZones.Where(zone => zone.Top >= i * stripHeight && zone.Top < stripHeight * (i + 1))
                    .Select(zone => zone);

                if (rightToLeft)
                {
                    values = values.OrderByDescending(zone => zone.Left).ThenBy(zone => zone.Top);
                }
                else
                {
                    values = values.OrderBy(zone => zone.Left).ThenBy(zone => zone.Top);
                }

                sorted.AddRange(values);
            }

            return sorted;
        }

        public static string GenerateUniqueZoneLabel(Zone zone, IEnumerable<Zone> existingZones, Dictionary<ZoneType, int> zoneCounter)
        {
            string newZoneLabel;
            bool isValid;
            do
            {
                newZoneLabel = CreateNewZoneLabel(zone, zoneCounter);
                // Each try bumps the counter, so a taken label is skipped: if name_1_1 already
                // exists, the first such zone on page index 0 becomes name_1_2.
                isValid = !existingZones.Any(z => z.Label == newZoneLabel);
            } while (!isValid);

            return newZoneLabel;
        }

        public static string CreateNewZoneLabel(Zone zone, Dictionary<ZoneType, int> zoneCounter)
        {
            var zoneName = string.Empty;

            switch (zone.ZoneType)
            {
                case ZoneType.Text:
                    zoneName = ZoneLabeler_lng.TextZone;
                    break;
                case ZoneType.Omr:
                    zoneName = ZoneLabeler_lng.OmrZone;
                    break;
            }

            // PageIndex is zero-based, so page index 0 appears as 1 in the label.
            return $"{zoneName}_{zone.PageIndex+1}_{++zoneCounter[zone.ZoneType]}";
        }
    }
}
