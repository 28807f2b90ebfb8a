// ReSharper disable once CheckNamespace

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// Holds one data import progress state. A new instance starts at zero percent and zero
    /// records, with the total record count not yet known.
    /// </summary>
    internal class DataImportProgress
    {
        /// <summary>
        /// The percentage of the data import that has already been completed
        /// </summary>
        public int ProgressInProcent { get; set; }

        /// <summary>
        /// The number of data import records that have been completed
        /// </summary>
        public long ProgressNumberRecords { get; set; }

        /// <summary>
        /// Indicates whether the total number of data import records is already known
        /// </summary>
        public bool NumberTotalOfRecordsKnow { get; set; }

        /// <summary>
        /// Constructor
        /// </summary>
        public DataImportProgress()
        {
            ProgressInProcent = 0;
            ProgressNumberRecords = 0;
            NumberTotalOfRecordsKnow = false;
        }

    }
}
