namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    /// <summary>
    /// The etl_job_status of a staging record: new, picked up by the running ETL job, moved to the
    /// warehouse, or a duplicate of a record already there.
    /// </summary>
    internal enum StageJobStatus
    {
        New = 0,
        Extracted = 1,
        Loaded = 2,
        Duplicate = 3
    }
}
