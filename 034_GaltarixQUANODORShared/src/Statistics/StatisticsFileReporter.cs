using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Text;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    /// <summary>
    /// The reporter of a StatisticsManager: appends each report to the settings' file as one CSV row, with the date,
    /// the process resources and, for each database reported so far and each operation that is not filtered, the columns
    /// of OperationStatisticReport (zeros where the operation has no data). A header row goes before the first row and
    /// wherever the columns change (a database is added). Called on the statistics thread only.
    /// </summary>
    public class StatisticsFileReporter
    {
        private static readonly FieldInfo[] ProcessFields = typeof(ProcessStatisticsData).GetFields();

        private readonly StatisticsManagerSettings _settings;
        private readonly ServerLogging _log;
        private readonly SortedSet<string> _databaseNames = new SortedSet<string>();
        private string _lastHeader;

        public StatisticsFileReporter(StatisticsManagerSettings settings, ServerLogging log)
        {
            _settings = settings;
            _log = log;
        }

        public void Report(StatisticsReport report)
        {
            if (report.DatabaseStatisticReports == null && report.ProcessStatisticsData == null)
            {
                return;
            }

            string delimiter = _settings.CsvDelimiter;
            var header = new StringBuilder("Date");
            var row = new StringBuilder(report.DateTime.ToString("yyyy-MM-dd HH:mm:ss"));
            foreach (FieldInfo field in ProcessFields)
            {
                object value = report.ProcessStatisticsData == null ? null : field.GetValue(report.ProcessStatisticsData);
                header.Append(delimiter).Append(field.Name);
                row.Append(delimiter).Append(value is float ? ((float)value).ToString("F2") : Convert.ToString(value));
            }

            var databaseReports = report.DatabaseStatisticReports ?? new Dictionary<string, DatabaseStatisticReport>();
            _databaseNames.UnionWith(databaseReports.Keys);
            foreach (string databaseName in _databaseNames)
            {
                foreach (QueryInterfaceOperation operation in Enum.GetValues(typeof(QueryInterfaceOperation)))
                {
                    if (_settings.OperationsFiltered != null && _settings.OperationsFiltered.Contains(operation))
                    {
                        continue;
                    }

                    OperationStatisticReport operationReport = null;
                    if (databaseReports.ContainsKey(databaseName))
                    {
                        databaseReports[databaseName].OperationsStatisticReport.TryGetValue(operation, out operationReport);
                    }
                    header.Append(delimiter).Append(OperationStatisticReport.CsvHeader(operation, delimiter, databaseName,
                        _settings.ShowTimingStatistics, _settings.ShowIoTimingStatistics, _settings.ShowSynchTimingStatistics));
                    row.Append(delimiter).Append(operationReport != null
                        ? OperationStatisticReport.FormatToCsvString(operationReport, delimiter, _settings.ShowTimingStatistics, _settings.ShowIoTimingStatistics, _settings.ShowSynchTimingStatistics)
                        : OperationStatisticReport.CsvEmptyRow(operation, delimiter, _settings.ShowTimingStatistics, _settings.ShowIoTimingStatistics, _settings.ShowSynchTimingStatistics));
                }
            }

            // A file that cannot be written costs the report, not the server: the statistics thread would end the process.
            try
            {
                var lines = new StringBuilder();
                if (header.ToString() != _lastHeader || !File.Exists(_settings.Filename))
                {
                    lines.AppendLine(header.ToString());
                }
                lines.AppendLine(row.ToString());
                File.AppendAllText(_settings.Filename, lines.ToString());
                _lastHeader = header.ToString();
            }
            catch (Exception e)
            {
                ServerLogging.LogWarn("Statistics log " + _settings.Filename + " not written: " + e.Message, _log);
            }
        }
    }
}
