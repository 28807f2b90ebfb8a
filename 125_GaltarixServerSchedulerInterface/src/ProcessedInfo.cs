/*
 * Plain holder of total and processed page counts, with no data contract attributes and no
 * validation.
 */
namespace Galtarix.Server.Scheduler.Interface
{
    public class ProcessedInfo
    {
        #region public attributes

        public int TotalPageCount { get; set; }

        public int ProcessedPageCount { get; set; }

        #endregion
    }
}
