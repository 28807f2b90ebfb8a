using System;
using System.Collections.Generic;
using System.Reflection;
using System.Text;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    public class DatabaseStatisticReport
    {
        public string DatabaseName;
        public Dictionary<QueryInterfaceOperation, OperationStatisticReport> OperationsStatisticReport;
    }

    public class OperationStatisticReport
    {
        public QueryInterfaceOperation Operation;
        public string ResultMessageForTheMaxOperation;
        public string ResultMessageForTheMinOperation;

        public int Count;
        public TimeSpan MaxOperationTime;
        public TimeSpan MinOperationTime;
        public TimeSpan AverageOperationTime;
        public TimeSpan MaxTimeDoingFileIo;
        public TimeSpan MinTimeDoingFileIo;
        public TimeSpan AverageTimeInFileIo;
        public TimeSpan MaxTimeDoingSynchOperations;
        public TimeSpan MinTimeDoingSynchOperations;
        public TimeSpan AverageTimeDoingSynchOperations;

        /// <summary>
        /// Writes one CSV row whose columns must match CsvHeader and CsvEmptyRow called with the
        /// same flags and operation. Timing uses 2 decimals, I/O and sync use 3, for example 1.5ms
        /// gives "1.50" and "1.500". ToString uses the current culture, so the decimal separator
        /// may be a comma.
        /// </summary>
        public static string FormatToCsvString(OperationStatisticReport operationStatisticReport, string delimiter = ";"
            , bool showTiming = true, bool showIoTime = true, bool showSynchTime = true)
        {
            if (operationStatisticReport == null)
            {
                throw new ArgumentNullException("operationStatisticReport", MethodInfo.GetCurrentMethod().Name);
            }

            var stringBuilder = new StringBuilder();

            stringBuilder.Append(operationStatisticReport.Count);

            if (showTiming)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.AverageOperationTime.TotalMilliseconds.ToString("F2"));

                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.MaxOperationTime.TotalMilliseconds.ToString("F2"));

                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.MinOperationTime.TotalMilliseconds.ToString("F2"));
            }

            if (showIoTime)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.AverageTimeInFileIo.TotalMilliseconds.ToString("F3"));

                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.MaxTimeDoingFileIo.TotalMilliseconds.ToString("F3"));

                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.MinTimeDoingFileIo.TotalMilliseconds.ToString("F3"));
            }

            if (showSynchTime)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.AverageTimeDoingSynchOperations.TotalMilliseconds.ToString("F3"));

                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.MaxTimeDoingSynchOperations.TotalMilliseconds.ToString("F3"));

                stringBuilder.Append(delimiter);
                stringBuilder.Append(operationStatisticReport.MinTimeDoingSynchOperations.TotalMilliseconds.ToString("F3"));
            }

            // Only Search and ValidationSearch rows carry the two result-message columns, the same
            // as in the header.
            if ((operationStatisticReport.Operation == QueryInterfaceOperation.Search) ||
                (operationStatisticReport.Operation == QueryInterfaceOperation.ValidationSearch))
            {
                stringBuilder.Append(delimiter);
                // Delimiter occurrences in the message are replaced with commas so that the column
                // count stays fixed; a null message gives an empty cell.
                var maxOperationResult = (operationStatisticReport.ResultMessageForTheMaxOperation != null) ? 
                    operationStatisticReport.ResultMessageForTheMaxOperation.Replace(delimiter, ",") : "";
                stringBuilder.Append(maxOperationResult);

                stringBuilder.Append(delimiter);
                var minOperationResult = (operationStatisticReport.ResultMessageForTheMinOperation != null) ?
                    operationStatisticReport.ResultMessageForTheMinOperation.Replace(delimiter, ",") : "";
                stringBuilder.Append(minOperationResult);
            }

            return stringBuilder.ToString();
        }

        /// <summary>
        /// Each column name gets the same prefix, for example database "Db1" and Search give "(Db1)
        /// - Search Count". Column order must match FormatToCsvString.
        /// </summary>
        public static string CsvHeader(QueryInterfaceOperation operation, string delimiter = ";", string databaseName = null, bool showTiming = true, bool showIoTime = true, bool showSynchTime = true)
        {
            var operationName = operation.ToString();

            string header;
            if (!string.IsNullOrEmpty(databaseName) && !string.IsNullOrEmpty(operationName))
            {
                header = string.Format("({0}) - {1} ", databaseName, operationName);
            }
            else if (string.IsNullOrEmpty(databaseName) && !string.IsNullOrEmpty(operationName))
            {
                header = operationName;
            }
            else if (!string.IsNullOrEmpty(databaseName) && string.IsNullOrEmpty(operationName))
            {
                header = databaseName;
            }
            else
            {
                header = "";
            }

            var stringBuilder = new StringBuilder();

            stringBuilder.Append(header);
            stringBuilder.Append("Count");

            if (showTiming)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Time - Average (ms)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Time - Max (ms)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Time - Min (ms)");
            }

            if (showIoTime)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("I/O Time - Average (ms)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("I/O Time - Max (ms)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("I/O Time - Min (ms)");
            }

            if (showSynchTime)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Synch Time - Average (ms)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("SynchTime - Max (ms)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Synch Time - Min (ms)");
            }

            if ((operation == QueryInterfaceOperation.Search) ||
                (operation == QueryInterfaceOperation.ValidationSearch))
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Messsage(longuest operation)");

                stringBuilder.Append(delimiter);
                stringBuilder.Append(header);
                stringBuilder.Append("Messsage (shortest operation)");
            }

            return stringBuilder.ToString();
        }

        /// <summary>
        /// A zero-filled row with the same shape as FormatToCsvString, for operations that have no
        /// data.
        /// </summary>
        public static string CsvEmptyRow(QueryInterfaceOperation operation, string delimiter = ";", bool showTiming = true, bool showIoTime = true, bool showSynchTime = true)
        {
            var stringBuilder = new StringBuilder();

            stringBuilder.Append(0);

            if (showTiming)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);

                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);

                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);
            }

            if (showIoTime)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);

                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);

                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);
            }

            if (showSynchTime)
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);

                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);

                stringBuilder.Append(delimiter);
                stringBuilder.Append(0);
            }

            if ((operation == QueryInterfaceOperation.Search) ||
                (operation == QueryInterfaceOperation.ValidationSearch))
            {
                stringBuilder.Append(delimiter);
                stringBuilder.Append("");

                stringBuilder.Append(delimiter);
                stringBuilder.Append("");
            }

            return stringBuilder.ToString();
        }
    }

    /// <summary>
    /// Snapshot at one time: per-database reports keyed by database name, together with process
    /// data.
    /// </summary>
    public class StatisticsReport
    {
        public DateTime DateTime;
        public Dictionary<string, DatabaseStatisticReport> DatabaseStatisticReports;
        public ProcessStatisticsData ProcessStatisticsData;
    }

    public class ResourcesStatisticsThreadParameter
    {
        public TimeSpan DataCollectionFrequency;
    }

    /// <summary>
    /// Timing for a single operation, used as the raw input for the per-operation statistics.
    /// </summary>
    public class DatabaseOperationReport
    {
        public string DatabaseName;
        public QueryInterfaceOperation Operation;
        public string OperationResult;
        public TimeSpan OperationTime;
        public TimeSpan TimeUsedInFileIoOperation;
        public TimeSpan TimeUsedInSynchronistationOperation;
    }
}
