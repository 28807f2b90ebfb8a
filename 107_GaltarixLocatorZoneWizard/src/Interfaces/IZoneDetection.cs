using System.Collections.Generic;

namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// A skeleton for the zone detection API which attempts to suggest <see cref="Zone"/>s.
    /// </summary>
    public interface IZoneDetection
    {
        /// <summary>
        /// Detect zones for the <see cref="IZoneWizardDocument"/>.
        /// </summary>
        /// <param name="pageIndex">The page of the sample document where zones should be created.</param>
        /// <param name="dataSource">The <see cref="IZoneWizardDataSource"/> to detect the zones in.</param>
        IEnumerable<Zone> DetectZones(int pageIndex, IZoneWizardDataSource dataSource);
    }
}
