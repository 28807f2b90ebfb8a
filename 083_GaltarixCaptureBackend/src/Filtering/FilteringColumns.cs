using Galtarix.Capture.Backend.Interfaces;
using System.Collections.Generic;

namespace Galtarix.Capture.Backend.Filtering
{
    /// <summary>
    /// Represents filtering columns supported by the Capture backend library.
    /// </summary>
    public class FilteringColumns
    {
        /// <summary>
        /// Gets the list of supported filtering columns.
        /// </summary>
        public static IList<FilteringColumnDto> Default => new List<FilteringColumnDto>
        {
            new FilteringColumnDto(ColumnNames.BatchName, FilterResources.FC_BATCH_NAME),
            new FilteringColumnDto(ColumnNames.BatchClass, FilterResources.FC_BATCH_CLASS, true),
            new FilteringColumnDto(ColumnNames.State, FilterResources.FC_STATUS),
            new FilteringColumnDto(ColumnNames.TimeStamp, FilterResources.FC_BATCH_CREATION_DATETIME),
            new FilteringColumnDto(ColumnNames.Priority, FilterResources.FC_PRIORITY),
            new FilteringColumnDto(ColumnNames.HasError, FilterResources.FC_HAS_ERROR),
            new FilteringColumnDto(ColumnNames.StationId, FilterResources.FC_STATION_ID),
            new FilteringColumnDto(ColumnNames.ScanStationId, FilterResources.FC_SCAN_STATION_ID),
            new FilteringColumnDto(ColumnNames.ScanUser, FilterResources.FC_SCAN_USER),
            new FilteringColumnDto(ColumnNames.BatchField, FilterResources.FC_BATCH_FIELD)
        };
    }
}
