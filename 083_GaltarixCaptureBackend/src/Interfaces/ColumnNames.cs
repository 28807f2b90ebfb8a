namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// The columns of the batch list. Column headers are keyed by these names. BatchStatus, BatchCreation,
    /// BatchCreateDate and BatchFieldValue are the names under which 084 and 089 name the State, TimeStamp and
    /// BatchField columns.
    /// </summary>
    public enum ColumnNames
    {
        BatchName,
        BatchClass,
        State,
        TimeStamp,
        Priority,
        Queue,
        HasError,
        StationId,
        ExternalBatchId,
        ScanStationId,
        ScanUser,
        BatchField,
        DocumentCount,
        PageCount,
        BatchStatus = State,
        BatchCreation = TimeStamp,
        BatchCreateDate = TimeStamp,
        BatchFieldValue = BatchField
    }
}
