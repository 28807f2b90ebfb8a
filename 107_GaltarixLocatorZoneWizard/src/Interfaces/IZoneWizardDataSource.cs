using System.Collections.Generic;
using System.Collections.ObjectModel;
namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// The <see cref="Zone"/>s data source for the zone viewer.
    /// </summary>
    public interface IZoneWizardDataSource
    {
        /// <summary>
        /// Get a list with all available zone data.
        /// </summary>
        /// <returns></returns>
        ReadOnlyCollection<Zone> GetExistingZones();

        /// <summary>
        /// Get the current open reference document.
        /// </summary>
        IZoneWizardDocument ReferenceDocument { get; }

        /// <summary>
        /// Get a list of the non reference documents.
        /// </summary>
        List<IZoneWizardDocument> SampleDocuments { get; }
    }
}
