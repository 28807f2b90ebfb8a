using Galtarix.Capture.Backend.Interfaces;
using Galtarix.Capture.Backend.Properties;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Capture.Backend.Batch
{
    /// <summary>
    /// Defines an entity represents basic columns of the list.
    /// </summary>
    public class Columns
    {
        /// <summary>
        /// Gets the collection of default columns.
        /// </summary>
        public static IList<ColumnDefinitionDto> DefaultColumns => new List<ColumnDefinitionDto>
        {
            new ColumnDefinitionDto(ColumnNames.BatchName, Resources.TheColName, 150),     // Batch name
            new ColumnDefinitionDto(ColumnNames.BatchClass, Resources.ColBatchClass, 100), // Batch class
            new ColumnDefinitionDto(ColumnNames.State, Resources.ColStatus, 70),           // Status
            new ColumnDefinitionDto(ColumnNames.TimeStamp, Resources.ColDate, 150, type: ColumnDefinitionDto.ListColumnDataType.ColumnTypeDate), // Batch creation date/time
            new ColumnDefinitionDto(ColumnNames.Priority, Resources.ColPriority, 50, ColumnAlignment.Right, ColumnDefinitionDto.ListColumnDataType.ColumnTypeNumber),
            new ColumnDefinitionDto(ColumnNames.Queue, Resources.ColQueue, 100),
            new ColumnDefinitionDto(ColumnNames.HasError, Resources.ColErrorStatus, 30),
            new ColumnDefinitionDto(ColumnNames.StationId, Resources.ColStationId, 100),
            new ColumnDefinitionDto(ColumnNames.ExternalBatchId, Resources.ColExternalBatchId, 50, ColumnAlignment.Right, ColumnDefinitionDto.ListColumnDataType.ColumnTypeNumber),
            new ColumnDefinitionDto(ColumnNames.ScanStationId, Resources.ColScanStationId, 100),
            new ColumnDefinitionDto(ColumnNames.ScanUser, Resources.ColScanUser, 100),
            new ColumnDefinitionDto(ColumnNames.BatchField, Resources.ColBatchField, 100),
            new ColumnDefinitionDto(ColumnNames.DocumentCount, Resources.ColDocumentCount, 90, ColumnAlignment.Right, ColumnDefinitionDto.ListColumnDataType.ColumnTypeNumber),
            new ColumnDefinitionDto(ColumnNames.PageCount, Resources.ColPageCount, 120, ColumnAlignment.Right, ColumnDefinitionDto.ListColumnDataType.ColumnTypeNumber),
        };

        private static void RemoveColumn(IList<ColumnDefinitionDto> columns, ColumnNames column)
        {
            // The placeholder has an identifier outside the real columns and never equals an item
            // in the list, so Remove on it changes nothing when the column is absent.
            var columnToRemove = columns.Where(c => c.ColumnName == column)
               .DefaultIfEmpty(new ColumnDefinitionDto((ColumnNames)(-1), string.Empty, int.MinValue, ColumnAlignment.Center, ColumnDefinitionDto.ListColumnDataType.ColumnTypeNumber))
               .First();
            if (columnToRemove != null)
            {
                columns.Remove(columnToRemove);
            }
        }

        /// <summary>
        /// Removes columns that cannot be initialized.
        /// </summary>
        /// <param name="columns">The list of columns.</param>
        /// <param name="canFilterOnBatchField">The flag shows whether the module supports filtering of batches depending on the value of the "Batch Field" column.</param>
        public static void RemoveUnsupportedColumns(IList<ColumnDefinitionDto> columns, bool canFilterOnBatchField)
        {
            // The batch field column stays only when the module can filter on it.
            if (canFilterOnBatchField == false)
            {
                RemoveColumn(columns, ColumnNames.BatchField);
            }

            // Page count is dropped for product versions that do not report it.
            if (CaptureBackend.Default.CaptureInfo.IsBatchPageCountSupported == false)
            {
                RemoveColumn(columns, ColumnNames.PageCount);
            }
        }

        /// <summary>
        /// Removes columns, which should be not shown according to the configuration.
        /// </summary>
        /// <param name="columns">The list of columns.</param>
        /// <param name="moduleId">The current module identifier.</param>
        public static void RemoveHiddenColumns(IList<ColumnDefinitionDto> columns, string moduleId)
        {
            var hiddenColumns = CaptureBackend.Default.Configuration.ColumnsHiddenInOpenBatch;
            // The indexer must find moduleId; each listed column is removed once, and columns not
            // in the list are ignored.
            var colsToRemove = hiddenColumns[moduleId];
            foreach (var col in colsToRemove)
            {
                RemoveColumn(columns, col);
            }
        }
    }
}
