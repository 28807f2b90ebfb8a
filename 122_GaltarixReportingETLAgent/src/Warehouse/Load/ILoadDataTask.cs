/*
 * Warehouse load step offering a bulk load and an update pass, plus release of in-memory data and
 * temp data.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    interface     ILoadDataTask
    {
        int         BulkLoad();
        int         PerformUpdates();
        void        DisposeData();
        void        CleanupTempData();
    }
}
