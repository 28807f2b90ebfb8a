using System.Collections.Generic;

namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// Provides a way to add already detected zones.
    /// </summary>
    public interface IZoneCreator
    {
        /// <summary>
        /// Will be called when we have initially calculated zones to display.
        /// </summary>
        /// <param name="zones"><see cref="Zone"/>s that should be added.</param>
        void AddNewZones(IEnumerable<Zone> zones);

        /// <summary>
        /// Single-zone counterpart of AddNewZones, for adding one zone at a time.
        /// </summary>
        void AddNewZone(Zone zone);
    }
}
